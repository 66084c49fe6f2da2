<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionFieldControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Not (components Is Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try

        _dataPropertyAndFieldList.Clear()

    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlOptionFieldControl = New System.Windows.Forms.Panel()
        Me.pnlRadioButtons = New System.Windows.Forms.Panel()
        Me.pnlLabel = New System.Windows.Forms.Panel()
        Me.Label = New System.Windows.Forms.Label()
        Me.pnlOptionFieldControl.SuspendLayout()
        Me.pnlLabel.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlOptionFieldControl
        '
        Me.pnlOptionFieldControl.Controls.Add(Me.pnlRadioButtons)
        Me.pnlOptionFieldControl.Controls.Add(Me.pnlLabel)
        Me.pnlOptionFieldControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOptionFieldControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlOptionFieldControl.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pnlOptionFieldControl.Name = "pnlOptionFieldControl"
        Me.pnlOptionFieldControl.Size = New System.Drawing.Size(599, 25)
        Me.pnlOptionFieldControl.TabIndex = 0
        '
        'pnlRadioButtons
        '
        Me.pnlRadioButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRadioButtons.Location = New System.Drawing.Point(133, 0)
        Me.pnlRadioButtons.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnlRadioButtons.Name = "pnlRadioButtons"
        Me.pnlRadioButtons.Padding = New System.Windows.Forms.Padding(19, 0, 0, 0)
        Me.pnlRadioButtons.Size = New System.Drawing.Size(466, 25)
        Me.pnlRadioButtons.TabIndex = 9
        '
        'pnlLabel
        '
        Me.pnlLabel.Controls.Add(Me.Label)
        Me.pnlLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLabel.Location = New System.Drawing.Point(0, 0)
        Me.pnlLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnlLabel.Name = "pnlLabel"
        Me.pnlLabel.Padding = New System.Windows.Forms.Padding(0, 2, 9, 1)
        Me.pnlLabel.Size = New System.Drawing.Size(133, 25)
        Me.pnlLabel.TabIndex = 8
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.BackColor = System.Drawing.Color.Transparent
        Me.Label.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label.Location = New System.Drawing.Point(81, 2)
        Me.Label.MaximumSize = New System.Drawing.Size(0, 25)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(43, 17)
        Me.Label.TabIndex = 0
        Me.Label.Text = "Label"
        '
        'OptionFieldControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.pnlOptionFieldControl)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.Name = "OptionFieldControl"
        Me.Size = New System.Drawing.Size(599, 25)
        Me.pnlOptionFieldControl.ResumeLayout(False)
        Me.pnlLabel.ResumeLayout(False)
        Me.pnlLabel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlOptionFieldControl As System.Windows.Forms.Panel
    Friend WithEvents pnlRadioButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlLabel As System.Windows.Forms.Panel
    Friend WithEvents Label As System.Windows.Forms.Label

End Class
