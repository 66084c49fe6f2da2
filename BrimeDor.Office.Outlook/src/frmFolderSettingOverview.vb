' Builds a tree of the mail folders in the store that holds the default Inbox and lets the user
' open one folder's autosave settings by double-click. The constructor fills the tree once through
' the two RenderFolders methods; any failure shows a message and leaves FormLoaded False. Only
' user folders carry their EntryID in the node Tag, and the double-click handler relies on that
' Tag to open frmFolderSetting, then stores and saves the confirmed setting and refreshes the
' node's icon.
Imports Microsoft.Office.Interop.Outlook

Imports BrimeDor.Office
Imports BrimeDor.Office.OfficeCore
Public Class frmFolderSettingOverview
    Public FormLoaded As Boolean = False
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = Term.String(39519, "Folder autosave")
        Me.btnClose.Text = Term.String(8450, "Close")

        Me.lblHelp.Text = Term.String(39518, "Double click to see Folder settings") & "..."

        Try
            RenderFolders()
            FormLoaded = True
        Catch ex As Exception
            OfficeUIHelper.ShowMessage("Folder overview cannot be displayed." & vbNewLine & ex.Message, OfficeUIHelper.MessageType.Error, False)
            FormLoaded = False
        End Try


    End Sub

    Private Sub RenderFolders()
        ' Starting from the Inbox's parent makes the Inbox and its sibling folders the roots of
        ' the tree; Sort runs after the whole tree is built and orders nodes by their text.
        Dim inboxFolder As Folder = CType(Globals.CalvetroAddin.Application.Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox), Folder)
        Me.RenderFolders(inboxFolder.Parent.folders, Nothing)
        Me.tvFolders.Sort()
    End Sub

    Private Sub RenderFolders(ByVal folderItem As Folders, ByVal Parent As TreeNode)
        For Each rootFolder As Folder In folderItem
            ' A folder whose default item type is not mail is skipped together with its whole
            ' subtree.
            If rootFolder.DefaultItemType = OlItemType.olMailItem Then

                Dim node As New TreeNode
                node.Text = rootFolder.Name

                ' Icon codes: 1 for autosave on, 2 for a stored setting with autosave off, 3 for a
                ' system folder; a user folder without a stored setting keeps the default image.
                If SystemFolder.IsUserFolder(rootFolder) Then
                    node.Tag = rootFolder.EntryID
                    If FolderManager.Instance.Setting.ContainsKey(rootFolder.EntryID) Then
                        If FolderManager.Instance.Setting.Item(rootFolder.EntryID) Then
                            node.ImageIndex = 1
                            node.SelectedImageIndex = 1
                        Else
                            node.ImageIndex = 2
                            node.SelectedImageIndex = 2
                        End If
                    End If
                Else
                    node.ImageIndex = 3
                    node.SelectedImageIndex = 3
                End If


                If Parent Is Nothing Then
                    tvFolders.Nodes.Add(node)
                Else
                    Parent.Nodes.Add(node)
                End If

                ' Children are rendered before the removal check, so a system folder stays only if
                ' some descendant was kept, e.g. a system folder holding one user subfolder.
                RenderFolders(rootFolder.Folders, node)

                ' Remove system folder
                If String.IsNullOrEmpty(node.Tag) AndAlso node.Nodes.Count = 0 Then
                    node.Remove()
                End If
            End If
        Next
    End Sub

    Private Sub tvFolders_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvFolders.NodeMouseDoubleClick
        ' System folders have no Tag, so double-clicking them does nothing.
        If Not String.IsNullOrEmpty(e.Node.Tag) Then
            Dim strEntryId As String = e.Node.Tag()
            Dim frmFolderSetting As New frmFolderSetting(strEntryId)
            If frmFolderSetting.LoadSuccessful Then
                If frmFolderSetting.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The setting is written only when the dialog returns OK, and the icon then
                    ' follows the checkbox with the same codes RenderFolders uses.
                    FolderManager.Instance.Setting.Item(strEntryId) = frmFolderSetting.checkFieldSaveMails.Checked
                    FolderManager.Instance.Setting.Data(strEntryId) = frmFolderSetting.docData
                    FolderManager.Instance.Setting.Save(SettingFiles.Both)
                    FolderManager.Instance.AttachFolderWrapper(Globals.CalvetroAddin.Application.Session.GetFolderFromID(strEntryId))

                    If frmFolderSetting.checkFieldSaveMails.Checked Then
                        e.Node.ImageIndex = 1
                        e.Node.SelectedImageIndex = 1
                    Else
                        e.Node.ImageIndex = 2
                        e.Node.SelectedImageIndex = 2
                    End If
                End If
            End If
            ' The dialog is disposed whether it failed to load, was cancelled or was confirmed.
            frmFolderSetting.Dispose()
            frmFolderSetting = Nothing
        End If

    End Sub
End Class
