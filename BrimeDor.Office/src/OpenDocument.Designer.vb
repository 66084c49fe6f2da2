<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpenDocument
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
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.WebSitesLabel = New System.Windows.Forms.Label()
        Me.WebSitesComboBox = New System.Windows.Forms.ComboBox()
        Me.DocumentBrowseControl = New BrimeDor.Office.Controls.BrowseControl()
        Me.SuspendLayout()
        '
        'OpenButton
        '
        Me.OpenButton.Location = New System.Drawing.Point(268, 40)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(75, 23)
        Me.OpenButton.TabIndex = 20
        Me.OpenButton.Text = "Open"
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(349, 40)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 24
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'WebSitesLabel
        '
        Me.WebSitesLabel.Location = New System.Drawing.Point(8, 16)
        Me.WebSitesLabel.Name = "WebSitesLabel"
        Me.WebSitesLabel.Size = New System.Drawing.Size(85, 18)
        Me.WebSitesLabel.TabIndex = 23
        Me.WebSitesLabel.Text = "Web site"
        '
        'WebSitesComboBox
        '
        Me.WebSitesComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebSitesComboBox.FormattingEnabled = True
        Me.WebSitesComboBox.Location = New System.Drawing.Point(99, 13)
        Me.WebSitesComboBox.MaxDropDownItems = 5
        Me.WebSitesComboBox.Name = "WebSitesComboBox"
        Me.WebSitesComboBox.Size = New System.Drawing.Size(325, 21)
        Me.WebSitesComboBox.Sorted = True
        Me.WebSitesComboBox.TabIndex = 22
        '
        'DocumentBrowseControl
        '
        Me.DocumentBrowseControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DocumentBrowseControl.Location = New System.Drawing.Point(11, 43)
        Me.DocumentBrowseControl.Name = "DocumentBrowseControl"
        Me.DocumentBrowseControl.NoClear = False
        Me.DocumentBrowseControl.Size = New System.Drawing.Size(14, 20)
        Me.DocumentBrowseControl.TabIndex = 21
        Me.DocumentBrowseControl.Visible = False
        '
        'OpenDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(433, 70)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.WebSitesLabel)
        Me.Controls.Add(Me.WebSitesComboBox)
        Me.Controls.Add(Me.DocumentBrowseControl)
        Me.Controls.Add(Me.OpenButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpenDocument"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OpenDocument"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents DocumentBrowseControl As BrimeDor.Office.Controls.BrowseControl
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents WebSitesLabel As System.Windows.Forms.Label
    Friend WithEvents WebSitesComboBox As System.Windows.Forms.ComboBox
End Class
