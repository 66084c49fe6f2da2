Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports Microsoft.Office.Interop.Outlook
Imports BrimeDor.Office.Exceptions
Imports BrimeDor.Office.OfficeModel
Imports BrimeDor.Office.OfficeCore
Imports BrimeDor.Office
''' <summary>
''' Dialog for one folder's autosave flag and document settings. Check LoadSuccessful before
''' ShowDialog, because a failed load leaves the embedded form unset.
''' </summary>
Public Class frmFolderSetting
    Public LoadSuccessful As Boolean = False
    Private embededForm As SaveAsDocument
    Public docData As BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper.SaveDocumentParameters
    Public Sub New(ByVal EntryID As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.btnSave.Text = Term.String(24522, "Save")
        Me.btnClose.Text = Term.String(8450, "Close")
        Me.Text = Term.String(39420, "Calvetro Synergy Enterprise folder settings")
        Me.checkFieldSaveMails.Text = Term.String(39421, "Save all incoming email in this folder to Calvetro Synergy Enterprise")
        
        Try
            Me.lblFolderName.Text = Globals.CalvetroAddin.Application.Session.GetFolderFromID(EntryID).Name

            BrimeDor.Office.OfficeModel.DocumentModel.DocumentBusinessLayer.RetrieveDocumentTypeByDocumentTypeId(0)

            If FolderManager.Instance.Setting.ContainsKey(EntryID) Then
                checkFieldSaveMails.Checked = FolderManager.Instance.Setting(EntryID)
                docData = FolderManager.Instance.Setting.Data(EntryID)

                ' Auto retrieval is on only while the embedded form loads the stored data. The
                ' Finally block turns it off again.
                docData.Data.EnableDocumentTypeAutoRetrieval = True
            Else
                ' This folder has no stored setting, so the dialog starts from a fresh template.
                docData = DocumentController.Current.PrepareTemplate(FolderManager.DummyUIHelper)
                ' Its mails are incoming ones, so they start with the document type of incoming e-mail
                ' and its fields, loaded as a stored setting's are.
                docData.Data.EnableDocumentTypeAutoRetrieval = True
                docData.Data.Type = OfficeCore.Setting.MSOutlook.EmailManagement.DefaultDocumentTypeForIncomingEmail
                docData.Data.TypeDescription = docData.Data.TypeDefinition?.TypeDescription
            End If

            embededForm = New SaveAsDocument(FolderManager.DummyUIHelper, docData, True)

            ' A form must stop being top level before it can be added to another control's
            ' Controls.
            embededForm.TopLevel = False
            embededForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            embededForm.Location = New System.Drawing.Point(0, 0)
            Me.pnlForm.Controls.Add(embededForm)
            embededForm.Visible = True

            ' Set last, so any exception above leaves it False.
            LoadSuccessful = True
        Catch e As LoginException
            LoadSuccessful = False
        Catch e As LoadFolderSettingException
            LoadSuccessful = False
        Catch e As Exception
            OfficeUIHelper.ShowMessage("Failed to load folder setting." & vbNewLine & e.Message, OfficeUIHelper.MessageType.Error, False)
            LoadSuccessful = False
        Finally
            ' Runs after success and failure alike, so docData never keeps auto retrieval on.
            If docData.Data IsNot Nothing Then
                docData.Data.EnableDocumentTypeAutoRetrieval = False
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mono's ShowDialog disables the application's other forms, the embedded one among them, until
    ''' the dialog closes: it is enabled again as the dialog's window is made, before it loads.
    ''' </summary>
    Private Sub frmFolderSetting_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        embededForm.Enabled = True
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' If the parameters cannot be filled, DialogResult stays unset and the dialog stays open.
        If embededForm.FillDocumentParameter Then
            docData = embededForm.SaveDocumentParameters
            docData.Data.EnableDocumentTypeAutoRetrieval = False ' we do not want the FieldCode retrieval engine to kick in while the plug-in saves documents in the background
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub


End Class
