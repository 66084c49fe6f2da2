<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MailMergeSettings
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
        Me.rdbAll = New System.Windows.Forms.RadioButton()
        Me.rdbFrom = New System.Windows.Forms.RadioButton()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.grpboxMergeRecords = New System.Windows.Forms.GroupBox()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.grpboxMergeFields = New System.Windows.Forms.GroupBox()
        Me.checkEmptyLines = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnMerge = New System.Windows.Forms.Button()
        Me.grpboxEmail = New System.Windows.Forms.GroupBox()
        Me.lblEmailSubject = New System.Windows.Forms.Label()
        Me.comboEmailTo = New System.Windows.Forms.ComboBox()
        Me.lblEmailTo = New System.Windows.Forms.Label()
        Me.txtEmailSubject = New System.Windows.Forms.TextBox()
        Me.chkboxEmailAttachment = New System.Windows.Forms.CheckBox()
        Me.grpboxMergeRecords.SuspendLayout()
        Me.grpboxMergeFields.SuspendLayout()
        Me.grpboxEmail.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdbAll
        '
        Me.rdbAll.AutoSize = True
        Me.rdbAll.Checked = True
        Me.rdbAll.Location = New System.Drawing.Point(6, 13)
        Me.rdbAll.Name = "rdbAll"
        Me.rdbAll.Size = New System.Drawing.Size(36, 17)
        Me.rdbAll.TabIndex = 1
        Me.rdbAll.TabStop = True
        Me.rdbAll.Text = "All"
        Me.rdbAll.UseVisualStyleBackColor = True
        '
        'rdbFrom
        '
        Me.rdbFrom.AutoSize = True
        Me.rdbFrom.Location = New System.Drawing.Point(97, 13)
        Me.rdbFrom.Name = "rdbFrom"
        Me.rdbFrom.Size = New System.Drawing.Size(51, 17)
        Me.rdbFrom.TabIndex = 2
        Me.rdbFrom.TabStop = True
        Me.rdbFrom.Text = "From:"
        Me.rdbFrom.UseVisualStyleBackColor = True
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(154, 12)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(50, 20)
        Me.txtFrom.TabIndex = 3
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(265, 12)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(50, 20)
        Me.txtTo.TabIndex = 4
        '
        'grpboxMergeRecords
        '
        Me.grpboxMergeRecords.Controls.Add(Me.txtTo)
        Me.grpboxMergeRecords.Controls.Add(Me.lblTo)
        Me.grpboxMergeRecords.Controls.Add(Me.txtFrom)
        Me.grpboxMergeRecords.Controls.Add(Me.rdbAll)
        Me.grpboxMergeRecords.Controls.Add(Me.rdbFrom)
        Me.grpboxMergeRecords.Location = New System.Drawing.Point(12, 9)
        Me.grpboxMergeRecords.Name = "grpboxMergeRecords"
        Me.grpboxMergeRecords.Size = New System.Drawing.Size(321, 40)
        Me.grpboxMergeRecords.TabIndex = 100
        Me.grpboxMergeRecords.TabStop = False
        Me.grpboxMergeRecords.Text = "Merge: Records"
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(236, 15)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(23, 13)
        Me.lblTo.TabIndex = 7
        Me.lblTo.Text = "To:"
        '
        'grpboxMergeFields
        '
        Me.grpboxMergeFields.Controls.Add(Me.checkEmptyLines)
        Me.grpboxMergeFields.Location = New System.Drawing.Point(12, 55)
        Me.grpboxMergeFields.Name = "grpboxMergeFields"
        Me.grpboxMergeFields.Size = New System.Drawing.Size(321, 40)
        Me.grpboxMergeFields.TabIndex = 200
        Me.grpboxMergeFields.TabStop = False
        Me.grpboxMergeFields.Text = "Merge: Fields"
        '
        'checkEmptyLines
        '
        Me.checkEmptyLines.AutoSize = True
        Me.checkEmptyLines.Location = New System.Drawing.Point(6, 17)
        Me.checkEmptyLines.Name = "checkEmptyLines"
        Me.checkEmptyLines.Size = New System.Drawing.Size(86, 17)
        Me.checkEmptyLines.TabIndex = 7
        Me.checkEmptyLines.Text = "Empty: Lines"
        Me.checkEmptyLines.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(258, 101)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 500
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnMerge
        '
        Me.btnMerge.Location = New System.Drawing.Point(177, 101)
        Me.btnMerge.Name = "btnMerge"
        Me.btnMerge.Size = New System.Drawing.Size(75, 23)
        Me.btnMerge.TabIndex = 400
        Me.btnMerge.Text = "Merge"
        Me.btnMerge.UseVisualStyleBackColor = True
        '
        'grpboxEmail
        '
        Me.grpboxEmail.Controls.Add(Me.txtEmailSubject)
        Me.grpboxEmail.Controls.Add(Me.lblEmailSubject)
        Me.grpboxEmail.Controls.Add(Me.comboEmailTo)
        Me.grpboxEmail.Controls.Add(Me.lblEmailTo)
        Me.grpboxEmail.Controls.Add(Me.chkboxEmailAttachment)
        Me.grpboxEmail.Location = New System.Drawing.Point(12, 101)
        Me.grpboxEmail.Name = "grpboxEmail"
        Me.grpboxEmail.Size = New System.Drawing.Size(321, 96)
        Me.grpboxEmail.TabIndex = 300
        Me.grpboxEmail.TabStop = False
        Me.grpboxEmail.Text = "Email"
        Me.grpboxEmail.Visible = False
        '
        'lblEmailSubject
        '
        Me.lblEmailSubject.AutoSize = True
        Me.lblEmailSubject.Location = New System.Drawing.Point(6, 43)
        Me.lblEmailSubject.Name = "lblEmailSubject"
        Me.lblEmailSubject.Size = New System.Drawing.Size(46, 13)
        Me.lblEmailSubject.TabIndex = 10
        Me.lblEmailSubject.Text = "Subject:"
        '
        'comboEmailTo
        '
        Me.comboEmailTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboEmailTo.FormattingEnabled = True
        Me.comboEmailTo.Location = New System.Drawing.Point(58, 13)
        Me.comboEmailTo.Name = "comboEmailTo"
        Me.comboEmailTo.Size = New System.Drawing.Size(257, 21)
        Me.comboEmailTo.TabIndex = 9
        '
        'lblEmailTo
        '
        Me.lblEmailTo.AutoSize = True
        Me.lblEmailTo.Location = New System.Drawing.Point(6, 16)
        Me.lblEmailTo.Name = "lblEmailTo"
        Me.lblEmailTo.Size = New System.Drawing.Size(23, 13)
        Me.lblEmailTo.TabIndex = 8
        Me.lblEmailTo.Text = "To:"
        '
        'txtEmailSubject
        '
        Me.txtEmailSubject.Location = New System.Drawing.Point(58, 40)
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtEmailSubject.Size = New System.Drawing.Size(257, 20)
        Me.txtEmailSubject.TabIndex = 10
        '
        'chkboxEmailAttachment
        '
        Me.chkboxEmailAttachment.AutoSize = True
        Me.chkboxEmailAttachment.Location = New System.Drawing.Point(6, 66)
        Me.chkboxEmailAttachment.Name = "chkboxEmailAttachment"
        Me.chkboxEmailAttachment.Size = New System.Drawing.Size(80, 17)
        Me.chkboxEmailAttachment.TabIndex = 11
        Me.chkboxEmailAttachment.Text = "Attachment"
        Me.chkboxEmailAttachment.UseVisualStyleBackColor = True
        '
        'MailMergeSettings
        '
        Me.AcceptButton = Me.btnMerge
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(345, 138)
        Me.Controls.Add(Me.btnMerge)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpboxMergeFields)
        Me.Controls.Add(Me.grpboxMergeRecords)
        Me.Controls.Add(Me.grpboxEmail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMergeSettings"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calvetro Synergy Enterprise Merge Settings"
        Me.grpboxMergeRecords.ResumeLayout(False)
        Me.grpboxMergeRecords.PerformLayout()
        Me.grpboxMergeFields.ResumeLayout(False)
        Me.grpboxMergeFields.PerformLayout()
        Me.grpboxEmail.ResumeLayout(False)
        Me.grpboxEmail.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rdbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFrom As System.Windows.Forms.RadioButton
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents grpboxMergeRecords As System.Windows.Forms.GroupBox
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents grpboxMergeFields As System.Windows.Forms.GroupBox
    Friend WithEvents checkEmptyLines As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnMerge As System.Windows.Forms.Button
    Friend WithEvents grpboxEmail As System.Windows.Forms.GroupBox
    Friend WithEvents lblEmailSubject As System.Windows.Forms.Label
    Friend WithEvents comboEmailTo As System.Windows.Forms.ComboBox
    Friend WithEvents lblEmailTo As System.Windows.Forms.Label
    Friend WithEvents txtEmailSubject As System.Windows.Forms.TextBox
    Friend WithEvents chkboxEmailAttachment As System.Windows.Forms.CheckBox


End Class
