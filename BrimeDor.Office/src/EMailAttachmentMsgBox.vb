''' <summary>
''' A modal prompt warning that email attachments exceed the maximum file size and asking whether to
''' save the message without them. Each caption is set on load through OfficeCore.Term.String from a
''' numeric key with an English default. Yes closes with DialogResult.OK and Cancel closes with
''' DialogResult.Cancel, while the checkbox offers to apply the answer to all selected emails.
''' </summary>
Public Class EMailAttachmentMsgBox

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The OK button is captioned Yes, so an OK result means agreeing to save without the
        ' attachments.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub EMailAttachmentMsgBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OK_Button.Text = OfficeCore.Term.String(1014, "Yes")
        Cancel_Button.Text = OfficeCore.Term.String(1021, "Cancel")
        Me.Text = OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise")
        EmailAttachmentTextBox1.Text = OfficeCore.Term.String(35874, "Email attachment(s) exceed maximum file size!")
        EmailAttachmentTextBox2.Text = OfficeCore.Term.String(35875, "Proceed to save email message to Calvetro Synergy Enterprise without attachment(s)?")
        EMailAttachmentCheckBox.Text = OfficeCore.Term.String(35876, "Apply to all selected emails.")
    End Sub

    Private Sub MsgIconPictureBox_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MsgIconPictureBox.Paint
        ' The exclamation icon is redrawn at the box's top-left corner on each repaint instead of
        ' being stored as the box's image.
        e.Graphics.DrawIcon(System.Drawing.SystemIcons.Exclamation, 0, 0)
    End Sub
End Class
