' Looks up a contact person by email address through one shared data layer that a shared
' constructor creates.
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data

Namespace OfficeModel.ContactPersonModel
Public Class ContactPersonBusinessLayer
    Private Shared _initialized As Boolean
    Private Shared _instance As ContactPersonBusinessLayer

    Private Shared _contactPersonDataLayer As ContactPersonDataLayer = Nothing

    ''' <summary>
    ''' The runtime runs this once, before the first use of any shared member, so the data layer
    ''' already exists when RetrieveContactPersonByEmail is called.
    ''' </summary>
    Shared Sub New()
        If _initialized = False Then
            _instance = New ContactPersonBusinessLayer
            _contactPersonDataLayer = New ContactPersonDataLayer
            _initialized = True
        End If
    End Sub

    Public Shared Function RetrieveContactPersonByEmail(ByVal emailAddress As String) As ContactPersonData
        ' The server URL is read from the current application context on each call.
        Return _contactPersonDataLayer.Retrieve(emailAddress, BrimeDor.Office.Client.ApplicationContext.Current.ServerUrl)
    End Function

End Class
End Namespace
