' Opens a RequestForm as a dialog pointed at a server URL, passing the document id, a modal flag
' and any caller-supplied settings as URL parameters. The controller is one shared instance,
' created lazily by Current, and the private constructor stops callers from making others.
Imports BrimeDor.Office.Controls
Imports System.Windows.Forms
Imports System.Web
Imports BrimeDor.Office.Personalization
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data


Namespace OfficeModel.RequestModel
Public Class RequestController
    Inherits OfficeControllerBase

#Region " Instance Creator "

    Private Shared _controller As RequestController
    Private Shared _controllerInitialized As Boolean = False

    Public Shared Shadows Function Current() As RequestController
        If _controllerInitialized = False Then
            _controller = New RequestController
            _controllerInitialized = True
        End If
        Return _controller
    End Function

    Private Sub New()

    End Sub
    Public Function CreateRequest(ByVal serverURL As String, ByVal documentHID As String, ByVal optionalParameters As SettingDataCollection) As Object

        Dim requestForm As New RequestForm
        With requestForm
            .ServerURL = serverURL
            .UrlParameters.Add("DocID", documentHID)
            .UrlParameters.Add("IsModal", "1") 'IsModal Indicates if the call comes from the plugin then we open/redirect using window.open on the server side

            ' Each setting's value is turned into text and URL-encoded, so a value such as "A&B"
            ' is sent as A%26B and cannot split the query; optionalParameters must not be Nothing,
            ' or the loop throws.
            For Each parameter As SettingData In optionalParameters
                .UrlParameters.Add(parameter.Name, HttpUtility.UrlEncode(parameter.Value.ToString))
            Next
            OfficeUIHelper.ShowFormDialog(requestForm)
        End With

        ' Returns True once ShowFormDialog returns, whatever the user did in the form.
        Return True

    End Function

#End Region

End Class
End Namespace
