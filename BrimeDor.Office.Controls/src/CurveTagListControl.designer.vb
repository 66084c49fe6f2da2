<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CurveTagListControl
    Inherits System.Windows.Forms.UserControl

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
        Me.pnlLabel = New System.Windows.Forms.Panel()
        Me.Label = New System.Windows.Forms.Label()
        Me.cpnlTagControl = New BrimeDor.Office.Controls.Free.CurvePanel()
        Me.flpnlTagList = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlLabel.SuspendLayout()
        Me.cpnlTagControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLabel
        '
        Me.pnlLabel.AutoSize = True
        Me.pnlLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlLabel.Controls.Add(Me.Label)
        Me.pnlLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLabel.Location = New System.Drawing.Point(1, 1)
        Me.pnlLabel.Name = "pnlLabel"
        Me.pnlLabel.Size = New System.Drawing.Size(132, 15)
        Me.pnlLabel.TabIndex = 1
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label.Location = New System.Drawing.Point(0, 0)
        Me.Label.Name = "Label"
        Me.Label.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.Label.Size = New System.Drawing.Size(33, 15)
        Me.Label.TabIndex = 1
        Me.Label.Text = "Label"
        '
        'cpnlTagControl
        '
        Me.cpnlTagControl.BorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.cpnlTagControl.BorderWidth = 1
        Me.cpnlTagControl.Controls.Add(Me.flpnlTagList)
        Me.cpnlTagControl.Curvature = 6
        Me.cpnlTagControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpnlTagControl.EnableGradientBackground = False
        Me.cpnlTagControl.Location = New System.Drawing.Point(1, 16)
        Me.cpnlTagControl.Name = "cpnlTagControl"
        Me.cpnlTagControl.Padding = New System.Windows.Forms.Padding(4)
        Me.cpnlTagControl.Size = New System.Drawing.Size(132, 155)
        Me.cpnlTagControl.TabIndex = 0
        '
        'flpnlTagList
        '
        Me.flpnlTagList.AutoScroll = True
        Me.flpnlTagList.AutoSize = True
        Me.flpnlTagList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpnlTagList.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpnlTagList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.flpnlTagList.Location = New System.Drawing.Point(4, 4)
        Me.flpnlTagList.Name = "flpnlTagList"
        Me.flpnlTagList.Padding = New System.Windows.Forms.Padding(2)
        Me.flpnlTagList.Size = New System.Drawing.Size(124, 147)
        Me.flpnlTagList.TabIndex = 7
        Me.flpnlTagList.WrapContents = False
        '
        'CurveTagListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.cpnlTagControl)
        Me.Controls.Add(Me.pnlLabel)
        Me.DoubleBuffered = True
        Me.Name = "CurveTagListControl"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(134, 172)
        Me.pnlLabel.ResumeLayout(False)
        Me.pnlLabel.PerformLayout()
        Me.cpnlTagControl.ResumeLayout(False)
        Me.cpnlTagControl.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cpnlTagControl As BrimeDor.Office.Controls.Free.CurvePanel
    Private WithEvents flpnlTagList As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlLabel As System.Windows.Forms.Panel
    Friend WithEvents Label As System.Windows.Forms.Label

End Class
