<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckFieldControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
        _dataPropertyAndFieldList.Clear()
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlCheckFieldControl = New System.Windows.Forms.Panel()
        Me.pnlCheckBox = New System.Windows.Forms.Panel()
        Me.CheckBox = New System.Windows.Forms.CheckBox()
        Me.pnlLabel = New System.Windows.Forms.Panel()
        Me.Label = New System.Windows.Forms.Label()
        Me.pnlCheckFieldControl.SuspendLayout()
        Me.pnlCheckBox.SuspendLayout()
        Me.pnlLabel.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCheckFieldControl
        '
        Me.pnlCheckFieldControl.AutoSize = True
        Me.pnlCheckFieldControl.Controls.Add(Me.pnlCheckBox)
        Me.pnlCheckFieldControl.Controls.Add(Me.pnlLabel)
        Me.pnlCheckFieldControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCheckFieldControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlCheckFieldControl.Name = "pnlCheckFieldControl"
        Me.pnlCheckFieldControl.Size = New System.Drawing.Size(192, 21)
        Me.pnlCheckFieldControl.TabIndex = 0
        '
        'pnlCheckBox
        '
        Me.pnlCheckBox.AutoSize = True
        Me.pnlCheckBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCheckBox.Controls.Add(Me.CheckBox)
        Me.pnlCheckBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCheckBox.Location = New System.Drawing.Point(100, 0)
        Me.pnlCheckBox.Name = "pnlCheckBox"
        Me.pnlCheckBox.Padding = New System.Windows.Forms.Padding(14, 0, 0, 0)
        Me.pnlCheckBox.Size = New System.Drawing.Size(92, 21)
        Me.pnlCheckBox.TabIndex = 15
        '
        'CheckBox
        '
        Me.CheckBox.AutoSize = True
        Me.CheckBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBox.Location = New System.Drawing.Point(14, 0)
        Me.CheckBox.Name = "CheckBox"
        Me.CheckBox.Size = New System.Drawing.Size(78, 21)
        Me.CheckBox.TabIndex = 0
        Me.CheckBox.UseVisualStyleBackColor = True
        '
        'pnlLabel
        '
        Me.pnlLabel.Controls.Add(Me.Label)
        Me.pnlLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLabel.Location = New System.Drawing.Point(0, 0)
        Me.pnlLabel.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlLabel.Name = "pnlLabel"
        Me.pnlLabel.Padding = New System.Windows.Forms.Padding(0, 0, 7, 0)
        Me.pnlLabel.Size = New System.Drawing.Size(100, 21)
        Me.pnlLabel.TabIndex = 14
        '
        'Label
        '
        Me.Label.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label.Location = New System.Drawing.Point(0, 0)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(93, 21)
        Me.Label.TabIndex = 0
        Me.Label.Text = "Label"
        Me.Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckFieldControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlCheckFieldControl)
        Me.DoubleBuffered = True
        Me.Name = "CheckFieldControl"
        Me.Size = New System.Drawing.Size(192, 21)
        Me.pnlCheckFieldControl.ResumeLayout(False)
        Me.pnlCheckFieldControl.PerformLayout()
        Me.pnlCheckBox.ResumeLayout(False)
        Me.pnlCheckBox.PerformLayout()
        Me.pnlLabel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlCheckFieldControl As System.Windows.Forms.Panel
    Friend WithEvents pnlCheckBox As System.Windows.Forms.Panel
    Friend WithEvents CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents pnlLabel As System.Windows.Forms.Panel
    Friend WithEvents Label As System.Windows.Forms.Label
End Class
