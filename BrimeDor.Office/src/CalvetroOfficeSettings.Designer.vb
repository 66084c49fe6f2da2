<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalvetroOfficeSettings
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
        Me.pnlSettings = New System.Windows.Forms.Panel
        Me.chkShowSenderInfo = New System.Windows.Forms.CheckBox
        Me.lblInputServiceLocation = New System.Windows.Forms.Label
        Me.cboServiceLocation = New System.Windows.Forms.ComboBox
        Me.lblServiceLocation = New System.Windows.Forms.Label
        Me.btnReset = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.chkAlwaysShowCalvetroTaskPane = New System.Windows.Forms.CheckBox
        Me.lblShowPanesCaption = New System.Windows.Forms.Label
        Me.sepShowPanes = New System.Windows.Forms.Label
        Me.sepLocation = New System.Windows.Forms.Label
        Me.lblLocation = New System.Windows.Forms.Label
        Me.pnlSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSettings
        '
        Me.pnlSettings.BackColor = System.Drawing.SystemColors.Window
        Me.pnlSettings.Controls.Add(Me.sepLocation)
        Me.pnlSettings.Controls.Add(Me.lblLocation)
        Me.pnlSettings.Controls.Add(Me.sepShowPanes)
        Me.pnlSettings.Controls.Add(Me.lblShowPanesCaption)
        Me.pnlSettings.Controls.Add(Me.chkAlwaysShowCalvetroTaskPane)
        Me.pnlSettings.Controls.Add(Me.chkShowSenderInfo)
        Me.pnlSettings.Controls.Add(Me.lblInputServiceLocation)
        Me.pnlSettings.Controls.Add(Me.cboServiceLocation)
        Me.pnlSettings.Controls.Add(Me.lblServiceLocation)
        Me.pnlSettings.Location = New System.Drawing.Point(3, 3)
        Me.pnlSettings.Name = "pnlSettings"
        Me.pnlSettings.Size = New System.Drawing.Size(340, 114)
        Me.pnlSettings.TabIndex = 10
        '
        'chkShowSenderInfo
        '
        Me.chkShowSenderInfo.Location = New System.Drawing.Point(12, 87)
        Me.chkShowSenderInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowSenderInfo.Name = "chkShowSenderInfo"
        Me.chkShowSenderInfo.Size = New System.Drawing.Size(212, 21)
        Me.chkShowSenderInfo.TabIndex = 13
        Me.chkShowSenderInfo.Text = "Always show Sender Info"
        Me.chkShowSenderInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkShowSenderInfo.UseVisualStyleBackColor = True
        '
        'lblInputServiceLocation
        '
        Me.lblInputServiceLocation.BackColor = System.Drawing.SystemColors.Window
        Me.lblInputServiceLocation.Enabled = False
        Me.lblInputServiceLocation.Location = New System.Drawing.Point(124, 26)
        Me.lblInputServiceLocation.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInputServiceLocation.Name = "lblInputServiceLocation"
        Me.lblInputServiceLocation.Size = New System.Drawing.Size(175, 13)
        Me.lblInputServiceLocation.TabIndex = 12
        Me.lblInputServiceLocation.Text = "Type your web location here"
        Me.lblInputServiceLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboServiceLocation
        '
        Me.cboServiceLocation.FormattingEnabled = True
        Me.cboServiceLocation.Location = New System.Drawing.Point(102, 22)
        Me.cboServiceLocation.Margin = New System.Windows.Forms.Padding(0)
        Me.cboServiceLocation.Name = "cboServiceLocation"
        Me.cboServiceLocation.Size = New System.Drawing.Size(227, 21)
        Me.cboServiceLocation.TabIndex = 1
        '
        'lblServiceLocation
        '
        Me.lblServiceLocation.Location = New System.Drawing.Point(12, 22)
        Me.lblServiceLocation.Margin = New System.Windows.Forms.Padding(0)
        Me.lblServiceLocation.Name = "lblServiceLocation"
        Me.lblServiceLocation.Size = New System.Drawing.Size(87, 21)
        Me.lblServiceLocation.TabIndex = 0
        Me.lblServiceLocation.Text = "Web Location"
        Me.lblServiceLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(269, 120)
        Me.btnReset.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(73, 22)
        Me.btnReset.TabIndex = 14
        Me.btnReset.Text = "Reset All"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(68, 120)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 22)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(2, 120)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(64, 22)
        Me.btnOk.TabIndex = 8
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'chkAlwaysShowCalvetroTaskPane
        '
        Me.chkAlwaysShowCalvetroTaskPane.Location = New System.Drawing.Point(12, 66)
        Me.chkAlwaysShowCalvetroTaskPane.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAlwaysShowCalvetroTaskPane.Name = "chkAlwaysShowCalvetroTaskPane"
        Me.chkAlwaysShowCalvetroTaskPane.Size = New System.Drawing.Size(212, 21)
        Me.chkAlwaysShowCalvetroTaskPane.TabIndex = 14
        Me.chkAlwaysShowCalvetroTaskPane.Text = "Always show Calvetro Task Pane"
        Me.chkAlwaysShowCalvetroTaskPane.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkAlwaysShowCalvetroTaskPane.UseVisualStyleBackColor = True
        '
        'lblShowPanesCaption
        '
        Me.lblShowPanesCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowPanesCaption.Location = New System.Drawing.Point(3, 50)
        Me.lblShowPanesCaption.Name = "lblShowPanesCaption"
        Me.lblShowPanesCaption.Size = New System.Drawing.Size(69, 16)
        Me.lblShowPanesCaption.TabIndex = 15
        Me.lblShowPanesCaption.Text = "Show Panes"
        '
        'sepShowPanes
        '
        Me.sepShowPanes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sepShowPanes.Location = New System.Drawing.Point(75, 57)
        Me.sepShowPanes.Name = "sepShowPanes"
        Me.sepShowPanes.Size = New System.Drawing.Size(257, 1)
        Me.sepShowPanes.TabIndex = 16
        '
        'sepLocation
        '
        Me.sepLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sepLocation.Location = New System.Drawing.Point(56, 13)
        Me.sepLocation.Name = "sepLocation"
        Me.sepLocation.Size = New System.Drawing.Size(277, 1)
        Me.sepLocation.TabIndex = 18
        '
        'lblLocation
        '
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(3, 6)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(49, 16)
        Me.lblLocation.TabIndex = 17
        Me.lblLocation.Text = "Location"
        '
        'CalvetroOfficeSettings
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(346, 144)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.pnlSettings)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CalvetroOfficeSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.pnlSettings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSettings As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents cboServiceLocation As System.Windows.Forms.ComboBox
    Friend WithEvents lblServiceLocation As System.Windows.Forms.Label
    Friend WithEvents lblInputServiceLocation As System.Windows.Forms.Label
    Friend WithEvents chkShowSenderInfo As System.Windows.Forms.CheckBox
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents chkAlwaysShowCalvetroTaskPane As System.Windows.Forms.CheckBox
    Friend WithEvents sepShowPanes As System.Windows.Forms.Label
    Friend WithEvents lblShowPanesCaption As System.Windows.Forms.Label
    Friend WithEvents sepLocation As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label

End Class
