''' <summary>
''' Classifies Outlook folders. A folder is a system folder if a MAPI property flags it or its
''' EntryID is one of the default folders of the default store. A user folder lies in the Inbox's
''' store and is not a system folder. The cached default-folder IDs are rebuilt when the Inbox's
''' store changes.
''' </summary>
Public NotInheritable Class SystemFolder

    Private Shared cache_IDs As New List(Of String)
    Private Shared storeID As String

    Private Shared Sub PrepareCache()
        Dim inbox As Microsoft.Office.Interop.Outlook.Folder = CType(Globals.CalvetroAddin.Application.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox), Microsoft.Office.Interop.Outlook.Folder)
        If Not IsNothing(cache_IDs) AndAlso storeID = inbox.StoreID Then Exit Sub
        cache_IDs.Clear()
        storeID = inbox.Store.StoreID
        ' Walks every OlDefaultFolders value; types the store lacks throw and are skipped, and
        ' empty IDs are left out.
        For Each FolderType As Microsoft.Office.Interop.Outlook.OlDefaultFolders In System.Enum.GetValues(GetType(Microsoft.Office.Interop.Outlook.OlDefaultFolders))
            Try
                Dim ID As String = Globals.CalvetroAddin.Application.Session.GetDefaultFolder(FolderType).EntryID
                If Not String.IsNullOrEmpty(ID) Then cache_IDs.Add(ID)
            Catch
            End Try
        Next
    End Sub

    Public Shared Function IsUserFolder(ByVal Folder As Microsoft.Office.Interop.Outlook.Folder) As Boolean
        PrepareCache()
        If Folder.StoreID <> storeID Then Return False
        Return Not IsSystemFolder(Folder)
    End Function

    Public Shared Function IsSystemFolder(ByVal Folder As Microsoft.Office.Interop.Outlook.Folder) As Boolean
        PrepareCache()

        Try
            ' A property that cannot be read counts as unset, and the check falls back to the
            ' cached default folder IDs.
            If CBool(Folder.PropertyAccessor.GetProperty("http://schemas.microsoft.com/mapi/proptag/0x10F4000B")) Then Return True
        Catch
        End Try

        If cache_IDs.Contains(Folder.EntryID) Then Return True
        Return False
    End Function
End Class
