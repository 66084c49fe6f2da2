' Gives shared entry points for reading a request by Guid through one RequestDataLayer that the
' shared constructor creates. RetrieveRequestByRequestId passes straight through to the data
' layer. CheckExistsInServerByRequestId calls it and reduces the result to a yes/no answer: a
' DataNotFound OperationException or a RequestNumber of zero counts as absent, and any other
' failure is rethrown.
Imports BrimeDor.Office.OfficeModel.RequestModel.Data
Imports BrimeDor.Office.OfficeModel.ProjectModel.Data
Imports BrimeDor.Office.Exceptions
Imports BrimeDor.Office.Controls
Imports System.Windows.Forms
Imports System.Web
Imports BrimeDor.Office.Personalization

Namespace OfficeModel.RequestModel
Public Class RequestBusinessLayer
    Inherits OfficeBusinessLayerBase

    Private Shared _initialized As Boolean
    Private Shared _instance As RequestBusinessLayer
    Private Shared _requestDataLayer As RequestDataLayer


#Region " Instance Creator "

    ''' <summary>
    ''' Request Business Layer Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Shared Sub New()
        ' A shared constructor runs once, before the class is first used, so the data layer that
        ' every shared method reads is set before any call reaches it.
        If _initialized = False Then
            _instance = New RequestBusinessLayer
            _requestDataLayer = New RequestDataLayer
            _initialized = True

        End If
    End Sub

#End Region

#Region " Retrieve "

    ''' <summary>
    ''' Retrieve a request data by the request Id
    ''' </summary>
    ''' <param name="requestId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function RetrieveRequestByRequestId(ByVal requestId As Guid) As RequestData
        Return InternalRetrieveDocument(requestId)
    End Function


    Private Shared Function InternalRetrieveDocument(ByVal requestId As Guid) As RequestData

        Dim requestData As RequestData = _requestDataLayer.Retrieve(requestId)

        Return requestData

    End Function

#End Region

#Region " Support "
    Public Shared Function CheckExistsInServerByRequestId(ByVal requestId As Guid) As Boolean
        Dim requestData As RequestData = Nothing
        Try
            requestData = RetrieveRequestByRequestId(requestId)
        Catch oEx As OperationException
            ' Only the DataNotFound case becomes an answer; every other operation error still
            ' reaches the caller.
            If oEx.OperationError = OperationError.DataNotFound Then
                Return False
            Else
                Throw oEx
            End If
        Catch ex As Exception
            Throw ex
        End Try

        ' The data layer returns an empty RequestData, not Nothing, when the service gives no
        ' reply, so its RequestNumber stays 0; a Guid with no match therefore yields False here
        ' rather than a null reference.
        If requestData.RequestNumber = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

#End Region

End Class
End Namespace
