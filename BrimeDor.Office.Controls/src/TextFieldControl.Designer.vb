Imports System.ComponentModel
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextFieldControl
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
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
           Me.pnlTextFieldControl = New System.Windows.Forms.Panel()
           Me.pnlTextBox = New System.Windows.Forms.Panel()
           Me.TextBox = New System.Windows.Forms.TextBox()
           Me.pnlButton = New System.Windows.Forms.Panel()
           Me.Button = New System.Windows.Forms.Button()
           Me.pnlLabel = New System.Windows.Forms.Panel()
           Me.Label = New System.Windows.Forms.Label()
           Me.pnlTextFieldControl.SuspendLayout()
           Me.pnlTextBox.SuspendLayout()
           Me.pnlButton.SuspendLayout()
           Me.pnlLabel.SuspendLayout()
           Me.SuspendLayout()
           '
           'pnlTextFieldControl
           '
           Me.pnlTextFieldControl.AutoSize = True
           Me.pnlTextFieldControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
           Me.pnlTextFieldControl.Controls.Add(Me.pnlButton)
           Me.pnlTextFieldControl.Controls.Add(Me.pnlTextBox)
           Me.pnlTextFieldControl.Controls.Add(Me.pnlLabel)
           Me.pnlTextFieldControl.Dock = System.Windows.Forms.DockStyle.Fill
           Me.pnlTextFieldControl.Location = New System.Drawing.Point(0, 0)
           Me.pnlTextFieldControl.Margin = New System.Windows.Forms.Padding(0)
           Me.pnlTextFieldControl.Name = "pnlTextFieldControl"
           Me.pnlTextFieldControl.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
           Me.pnlTextFieldControl.Size = New System.Drawing.Size(594, 30)
           Me.pnlTextFieldControl.TabIndex = 0
           '
           'pnlTextBox
           '
           Me.pnlTextBox.AutoSize = True
           Me.pnlTextBox.BackColor = System.Drawing.Color.Transparent
           Me.pnlTextBox.Controls.Add(Me.TextBox)
           Me.pnlTextBox.Dock = System.Windows.Forms.DockStyle.Left
           Me.pnlTextBox.Location = New System.Drawing.Point(133, 1)
           Me.pnlTextBox.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
           Me.pnlTextBox.MinimumSize = New System.Drawing.Size(267, 0)
           Me.pnlTextBox.Name = "pnlTextBox"
           Me.pnlTextBox.Padding = New System.Windows.Forms.Padding(19, 1, 0, 1)
           Me.pnlTextBox.Size = New System.Drawing.Size(412, 29)
           Me.pnlTextBox.TabIndex = 6
           '
           'TextBox
           '
           Me.TextBox.Location = New System.Drawing.Point(10, 3)
           Me.TextBox.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
           Me.TextBox.MaximumSize = New System.Drawing.Size(532, 4)
           Me.TextBox.MinimumSize = New System.Drawing.Size(132, 22)
           Me.TextBox.Name = "TextBox"
           Me.TextBox.Size = New System.Drawing.Size(399, 22)
           Me.TextBox.TabIndex = 7
           '
           'pnlButton
           '
           Me.pnlButton.AutoSize = True
           Me.pnlButton.Controls.Add(Me.Button)
           Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Left
           Me.pnlButton.Location = New System.Drawing.Point(545, 1)
           Me.pnlButton.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
           Me.pnlButton.Name = "pnlButton"
           Me.pnlButton.Padding = New System.Windows.Forms.Padding(9, 1, 0, 1)
           Me.pnlButton.Size = New System.Drawing.Size(40, 29)
           Me.pnlButton.TabIndex = 11
           Me.pnlButton.Visible = False
           '
           'Button
           '
           Me.Button.Dock = System.Windows.Forms.DockStyle.Right
           Me.Button.Location = New System.Drawing.Point(9, 1)
           Me.Button.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
           Me.Button.Name = "Button"
           Me.Button.Size = New System.Drawing.Size(31, 27)
           Me.Button.TabIndex = 19
           Me.Button.UseVisualStyleBackColor = True
           Me.Button.Visible = False
           '
           'pnlLabel
           '
           Me.pnlLabel.AutoSize = True
           Me.pnlLabel.BackColor = System.Drawing.Color.Transparent
           Me.pnlLabel.Controls.Add(Me.Label)
           Me.pnlLabel.Dock = System.Windows.Forms.DockStyle.Left
           Me.pnlLabel.Location = New System.Drawing.Point(0, 1)
           Me.pnlLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
           Me.pnlLabel.MinimumSize = New System.Drawing.Size(133, 0)
           Me.pnlLabel.Name = "pnlLabel"
           Me.pnlLabel.Padding = New System.Windows.Forms.Padding(0, 1, 9, 1)
           Me.pnlLabel.Size = New System.Drawing.Size(133, 29)
           Me.pnlLabel.TabIndex = 5
           '
           'Label
           '
           Me.Label.AutoEllipsis = True
           Me.Label.Dock = System.Windows.Forms.DockStyle.Fill
           Me.Label.Location = New System.Drawing.Point(0, 1)
           Me.Label.Name = "Label"
           Me.Label.Size = New System.Drawing.Size(124, 27)
           Me.Label.TabIndex = 4
           Me.Label.Text = "Label"
           Me.Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
           '
           'TextFieldControl
           '
           Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
           Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
           Me.AutoSize = True
           Me.Controls.Add(Me.pnlTextFieldControl)
           Me.DoubleBuffered = True
           Me.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
           Me.Name = "TextFieldControl"
           Me.Size = New System.Drawing.Size(594, 30)
           Me.pnlTextFieldControl.ResumeLayout(False)
           Me.pnlTextFieldControl.PerformLayout()
           Me.pnlTextBox.ResumeLayout(False)
           Me.pnlTextBox.PerformLayout()
           Me.pnlButton.ResumeLayout(False)
           Me.pnlLabel.ResumeLayout(False)
           Me.ResumeLayout(False)
           Me.PerformLayout()

       End Sub
	Friend WithEvents pnlTextFieldControl As System.Windows.Forms.Panel
	Friend WithEvents pnlTextBox As System.Windows.Forms.Panel
	Friend WithEvents TextBox As System.Windows.Forms.TextBox
	Friend WithEvents pnlLabel As System.Windows.Forms.Panel
	Friend WithEvents Label As System.Windows.Forms.Label
	Friend WithEvents pnlButton As System.Windows.Forms.Panel
	Friend WithEvents Button As System.Windows.Forms.Button

End Class
