<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolderSetting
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
        Me.pnlGrayLineSeparator1 = New System.Windows.Forms.Panel()
        Me.pnlForm = New System.Windows.Forms.Panel()
        Me.lblFolderName = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.checkFieldSaveMails = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'pnlGrayLineSeparator1
        '
        Me.pnlGrayLineSeparator1.AutoSize = True
        Me.pnlGrayLineSeparator1.BackColor = System.Drawing.Color.Gray
        Me.pnlGrayLineSeparator1.Location = New System.Drawing.Point(10, 47)
        Me.pnlGrayLineSeparator1.Name = "pnlGrayLineSeparator1"
        Me.pnlGrayLineSeparator1.Size = New System.Drawing.Size(585, 1)
        Me.pnlGrayLineSeparator1.TabIndex = 9
        '
        'pnlForm
        '
        Me.pnlForm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlForm.AutoScroll = True
        Me.pnlForm.Location = New System.Drawing.Point(10, 77)
        Me.pnlForm.Name = "pnlForm"
        Me.pnlForm.Size = New System.Drawing.Size(582, 469)
        Me.pnlForm.TabIndex = 14
        '
        'lblFolderName
        '
        Me.lblFolderName.AutoSize = True
        Me.lblFolderName.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolderName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFolderName.Location = New System.Drawing.Point(12, 6)
        Me.lblFolderName.Name = "lblFolderName"
        Me.lblFolderName.Size = New System.Drawing.Size(186, 37)
        Me.lblFolderName.TabIndex = 13
        Me.lblFolderName.Text = "[Folder Name]"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.btnClose.Location = New System.Drawing.Point(517, 552)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 29)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.btnSave.Location = New System.Drawing.Point(436, 552)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 29)
        Me.btnSave.TabIndex = 11
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'checkFieldSaveMails
        '
        Me.checkFieldSaveMails.AutoSize = True
        Me.checkFieldSaveMails.Checked = True
        Me.checkFieldSaveMails.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkFieldSaveMails.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.checkFieldSaveMails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.checkFieldSaveMails.Location = New System.Drawing.Point(12, 54)
        Me.checkFieldSaveMails.Name = "checkFieldSaveMails"
        Me.checkFieldSaveMails.Size = New System.Drawing.Size(355, 17)
        Me.checkFieldSaveMails.TabIndex = 10
        Me.checkFieldSaveMails.Text = "Save all incoming email in this folder to Calvetro Synergy Enterprise"
        Me.checkFieldSaveMails.UseVisualStyleBackColor = True
        '
        'frmFolderSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(606, 593)
        Me.Controls.Add(Me.pnlGrayLineSeparator1)
        Me.Controls.Add(Me.pnlForm)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.checkFieldSaveMails)
        Me.Controls.Add(Me.lblFolderName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFolderSetting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FolderSetting"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlGrayLineSeparator1 As System.Windows.Forms.Panel
    Friend WithEvents pnlForm As System.Windows.Forms.Panel
    Friend WithEvents lblFolderName As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents checkFieldSaveMails As System.Windows.Forms.CheckBox
End Class
