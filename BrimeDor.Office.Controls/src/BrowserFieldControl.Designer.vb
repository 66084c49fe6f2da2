<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BrowserFieldControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
        Me._dataPropertyAndFieldList.Clear()
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button = New System.Windows.Forms.Button()
        Me.TextBox = New System.Windows.Forms.TextBox()
        Me.LabelDesc = New System.Windows.Forms.Label()
        Me.pnlLabel = New System.Windows.Forms.Panel()
        Me.Label = New System.Windows.Forms.Label()
        Me.pnlBrowserFieldControl = New System.Windows.Forms.Panel()
        Me.pnlBrowseControl = New System.Windows.Forms.Panel()
        Me.BrowseFieldControl = New BrimeDor.Office.Controls.BrowseControl()
        Me.pnlDescription = New System.Windows.Forms.Panel()
        Me.pnlButton = New System.Windows.Forms.Panel()
        Me.pnlTextBox = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlLabel.SuspendLayout()
        Me.pnlBrowserFieldControl.SuspendLayout()
        Me.pnlBrowseControl.SuspendLayout()
        Me.pnlDescription.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.pnlTextBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button
        '
        Me.Button.BackColor = System.Drawing.Color.Transparent
        Me.Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button.Location = New System.Drawing.Point(14, 0)
        Me.Button.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Button.Name = "Button"
        Me.Button.Size = New System.Drawing.Size(28, 22)
        Me.Button.TabIndex = 17
        Me.Button.UseVisualStyleBackColor = False
        '
        'TextBox
        '
        Me.TextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox.Location = New System.Drawing.Point(0, 2)
        Me.TextBox.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(119, 20)
        Me.TextBox.TabIndex = 16
        '
        'LabelDesc
        '
        Me.LabelDesc.BackColor = System.Drawing.Color.Transparent
        Me.LabelDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelDesc.Location = New System.Drawing.Point(7, 0)
        Me.LabelDesc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDesc.Name = "LabelDesc"
        Me.LabelDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDesc.Size = New System.Drawing.Size(190, 22)
        Me.LabelDesc.TabIndex = 18
        Me.LabelDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLabel
        '
        Me.pnlLabel.BackColor = System.Drawing.Color.Transparent
        Me.pnlLabel.Controls.Add(Me.Label)
        Me.pnlLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLabel.Location = New System.Drawing.Point(0, 0)
        Me.pnlLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.pnlLabel.Name = "pnlLabel"
        Me.pnlLabel.Padding = New System.Windows.Forms.Padding(0, 0, 7, 0)
        Me.pnlLabel.Size = New System.Drawing.Size(100, 22)
        Me.pnlLabel.TabIndex = 22
        '
        'Label
        '
        Me.Label.AutoEllipsis = True
        Me.Label.Location = New System.Drawing.Point(0, 0)
        Me.Label.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(93, 24)
        Me.Label.TabIndex = 14
        Me.Label.Text = "Label"
        Me.Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBrowserFieldControl
        '
        Me.pnlBrowserFieldControl.AutoSize = True
        Me.pnlBrowserFieldControl.Controls.Add(Me.pnlBrowseControl)
        Me.pnlBrowserFieldControl.Controls.Add(Me.pnlDescription)
        Me.pnlBrowserFieldControl.Controls.Add(Me.pnlButton)
        Me.pnlBrowserFieldControl.Controls.Add(Me.pnlTextBox)
        Me.pnlBrowserFieldControl.Controls.Add(Me.pnlLabel)
        Me.pnlBrowserFieldControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlBrowserFieldControl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.pnlBrowserFieldControl.Name = "pnlBrowserFieldControl"
        Me.pnlBrowserFieldControl.Size = New System.Drawing.Size(458, 22)
        Me.pnlBrowserFieldControl.TabIndex = 23
        '
        'pnlBrowseControl
        '
        Me.pnlBrowseControl.AutoSize = True
        Me.pnlBrowseControl.Controls.Add(Me.BrowseFieldControl)
        Me.pnlBrowseControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBrowseControl.Location = New System.Drawing.Point(458, 0)
        Me.pnlBrowseControl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.pnlBrowseControl.Name = "pnlBrowseControl"
        Me.pnlBrowseControl.Size = New System.Drawing.Size(0, 22)
        Me.pnlBrowseControl.TabIndex = 26
        '
        'BrowseFieldControl
        '
        Me.BrowseFieldControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BrowseFieldControl.Location = New System.Drawing.Point(0, 0)
        Me.BrowseFieldControl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.BrowseFieldControl.Name = "BrowseFieldControl"
        Me.BrowseFieldControl.NoClear = False
        Me.BrowseFieldControl.Size = New System.Drawing.Size(0, 22)
        Me.BrowseFieldControl.TabIndex = 20
        Me.BrowseFieldControl.Visible = False
        '
        'pnlDescription
        '
        Me.pnlDescription.AutoSize = True
        Me.pnlDescription.Controls.Add(Me.LabelDesc)
        Me.pnlDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDescription.Location = New System.Drawing.Point(261, 0)
        Me.pnlDescription.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.pnlDescription.Name = "pnlDescription"
        Me.pnlDescription.Padding = New System.Windows.Forms.Padding(7, 0, 0, 0)
        Me.pnlDescription.Size = New System.Drawing.Size(197, 22)
        Me.pnlDescription.TabIndex = 25
        '
        'pnlButton
        '
        Me.pnlButton.AutoSize = True
        Me.pnlButton.Controls.Add(Me.Button)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlButton.Location = New System.Drawing.Point(219, 0)
        Me.pnlButton.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Padding = New System.Windows.Forms.Padding(14, 0, 0, 0)
        Me.pnlButton.Size = New System.Drawing.Size(42, 22)
        Me.pnlButton.TabIndex = 24
        '
        'pnlTextBox
        '
        Me.pnlTextBox.Controls.Add(Me.TextBox)
        Me.pnlTextBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTextBox.Location = New System.Drawing.Point(100, 0)
        Me.pnlTextBox.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.pnlTextBox.Name = "pnlTextBox"
        Me.pnlTextBox.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.pnlTextBox.Size = New System.Drawing.Size(119, 22)
        Me.pnlTextBox.TabIndex = 23
        '
        'BrowserFieldControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.pnlBrowserFieldControl)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Name = "BrowserFieldControl"
        Me.Size = New System.Drawing.Size(460, 22)
        Me.pnlLabel.ResumeLayout(False)
        Me.pnlBrowserFieldControl.ResumeLayout(False)
        Me.pnlBrowserFieldControl.PerformLayout()
        Me.pnlBrowseControl.ResumeLayout(False)
        Me.pnlDescription.ResumeLayout(False)
        Me.pnlButton.ResumeLayout(False)
        Me.pnlTextBox.ResumeLayout(False)
        Me.pnlTextBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelDesc As System.Windows.Forms.Label
    Friend WithEvents Button As System.Windows.Forms.Button
    Friend WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents pnlLabel As System.Windows.Forms.Panel
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents BrowseFieldControl As BrowseControl
    Friend WithEvents pnlBrowserFieldControl As System.Windows.Forms.Panel
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents pnlTextBox As System.Windows.Forms.Panel
    Friend WithEvents pnlBrowseControl As System.Windows.Forms.Panel
    Friend WithEvents pnlDescription As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
