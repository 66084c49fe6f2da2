<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EMailAttachmentMsgBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.EMailAttachmentCheckBox = New System.Windows.Forms.CheckBox()
        Me.MsgIconPictureBox = New System.Windows.Forms.PictureBox()
        Me.EmailAttachmentTextBox1 = New System.Windows.Forms.TextBox()
        Me.EmailAttachmentTextBox2 = New System.Windows.Forms.TextBox()
        CType(Me.MsgIconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(229, 91)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "&Yes"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(301, 91)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "&Cancel"
        '
        'EMailAttachmentCheckBox
        '
        Me.EMailAttachmentCheckBox.AutoSize = True
        Me.EMailAttachmentCheckBox.Location = New System.Drawing.Point(72, 74)
        Me.EMailAttachmentCheckBox.Name = "EMailAttachmentCheckBox"
        Me.EMailAttachmentCheckBox.Size = New System.Drawing.Size(152, 17)
        Me.EMailAttachmentCheckBox.TabIndex = 3
        Me.EMailAttachmentCheckBox.Text = "Apply to all selected emails"
        Me.EMailAttachmentCheckBox.UseVisualStyleBackColor = True
        Me.EMailAttachmentCheckBox.Visible = False
        '
        'MsgIconPictureBox
        '
        Me.MsgIconPictureBox.Location = New System.Drawing.Point(15, 25)
        Me.MsgIconPictureBox.Name = "MsgIconPictureBox"
        Me.MsgIconPictureBox.Size = New System.Drawing.Size(51, 47)
        Me.MsgIconPictureBox.TabIndex = 4
        Me.MsgIconPictureBox.TabStop = False
        '
        'EmailAttachmentTextBox1
        '
        Me.EmailAttachmentTextBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.EmailAttachmentTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EmailAttachmentTextBox1.Location = New System.Drawing.Point(72, 24)
        Me.EmailAttachmentTextBox1.Name = "EmailAttachmentTextBox1"
        Me.EmailAttachmentTextBox1.Size = New System.Drawing.Size(296, 13)
        Me.EmailAttachmentTextBox1.TabIndex = 5
        Me.EmailAttachmentTextBox1.TabStop = False
        Me.EmailAttachmentTextBox1.Text = "Email attachment(s) exceed maximum file size!"
        '
        'EmailAttachmentTextBox2
        '
        Me.EmailAttachmentTextBox2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.EmailAttachmentTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EmailAttachmentTextBox2.Location = New System.Drawing.Point(72, 38)
        Me.EmailAttachmentTextBox2.Multiline = True
        Me.EmailAttachmentTextBox2.Name = "EmailAttachmentTextBox2"
        Me.EmailAttachmentTextBox2.Size = New System.Drawing.Size(296, 27)
        Me.EmailAttachmentTextBox2.TabIndex = 6
        Me.EmailAttachmentTextBox2.TabStop = False
        Me.EmailAttachmentTextBox2.Text = "Proceed to save email message to Calvetro Synergy Enterprise without attachment(s)?"
        '
        'EMailAttachmentMsgBox
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(384, 124)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.EmailAttachmentTextBox2)
        Me.Controls.Add(Me.EmailAttachmentTextBox1)
        Me.Controls.Add(Me.MsgIconPictureBox)
        Me.Controls.Add(Me.EMailAttachmentCheckBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EMailAttachmentMsgBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EMail Attachment"
        CType(Me.MsgIconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents EMailAttachmentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MsgIconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents EmailAttachmentTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents EmailAttachmentTextBox2 As System.Windows.Forms.TextBox
End Class
