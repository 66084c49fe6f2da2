Option Explicit On
Option Strict On


Imports BrimeDor.Office

Partial Friend Class FolderWrapper
	Implements IDisposable

	Private folder As Microsoft.Office.Interop.Outlook.Folder
	Private items As Microsoft.Office.Interop.Outlook.Items

	''' <summary>
	''' Only MailItems are queued. Errors are swallowed so none reach Outlook's ItemAdd, but the
	''' item is then not queued.
	''' </summary>
	Private Sub Items_ItemAdd(ByVal Item As Object)
		Try
			'If the added Item is an Outlook.MailItem, add it to the FolderManagers queue
			If TypeOf Item Is Microsoft.Office.Interop.Outlook.MailItem Then
				FolderManager.Instance.Queue.Add(CType(Item, Microsoft.Office.Interop.Outlook.MailItem))
			End If
		Catch Ex As Exception

		End Try
	End Sub

	''' <summary>Watches the folder's items; each mail added goes into the FolderManager's queue.</summary>
	Public Sub New(ByVal folder As Microsoft.Office.Interop.Outlook.Folder)
		Me.folder = folder
		items = folder.Items
		AddHandler items.ItemAdd, AddressOf Items_ItemAdd
	End Sub

	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If Not Me.disposedValue AndAlso disposing Then
			RemoveHandler items.ItemAdd, AddressOf Items_ItemAdd
			items = Nothing
			folder = Nothing
		End If
		Me.disposedValue = True
	End Sub

#Region "IDisposable Support"
	Private disposedValue As Boolean ' To detect redundant calls

	Public Sub Dispose() Implements IDisposable.Dispose
		Me.Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region

End Class

Public Enum SettingFiles
    FolderList
    Settings
    Both
End Enum
