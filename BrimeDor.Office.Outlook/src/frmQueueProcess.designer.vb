<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQueueProcess
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQueueProcess))
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblCountMessage = New System.Windows.Forms.Label
        Me.TimerCheck = New System.Windows.Forms.Timer(Me.components)
        Me.picIcon = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblCount = New System.Windows.Forms.Label
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClose.AutoSize = True
        Me.btnClose.Location = New System.Drawing.Point(99, 101)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(181, 29)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Exit and stop upload"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.Location = New System.Drawing.Point(70, 16)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(308, 57)
        Me.lblMessage.TabIndex = 1
        Me.lblMessage.Text = "There are messages pending to be uploaded to Calvetro Synergy Enterprise. Do you want" & _
            " to exit Outlook and stop this process? "
        '
        'lblCountMessage
        '
        Me.lblCountMessage.AutoSize = True
        Me.lblCountMessage.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCountMessage.Location = New System.Drawing.Point(0, 0)
        Me.lblCountMessage.Name = "lblCountMessage"
        Me.lblCountMessage.Size = New System.Drawing.Size(164, 13)
        Me.lblCountMessage.TabIndex = 3
        Me.lblCountMessage.Text = "Number of pending messages:"
        '
        'TimerCheck
        '
        Me.TimerCheck.Interval = 1000
        '
        'picIcon
        '
        Me.picIcon.Location = New System.Drawing.Point(20, 23)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(32, 32)
        Me.picIcon.TabIndex = 5
        Me.picIcon.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.lblCount)
        Me.Panel1.Controls.Add(Me.lblCountMessage)
        Me.Panel1.Location = New System.Drawing.Point(70, 76)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(282, 19)
        Me.Panel1.TabIndex = 6
        '
        'lblCount
        '
        Me.lblCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCount.Location = New System.Drawing.Point(164, 0)
        Me.lblCount.MinimumSize = New System.Drawing.Size(20, 0)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblCount.Size = New System.Drawing.Size(118, 19)
        Me.lblCount.TabIndex = 5
        Me.lblCount.Text = "0"
        '
        'frmQueueProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(390, 146)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQueueProcess"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calvetro Synergy Enterprise"
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblCountMessage As System.Windows.Forms.Label
    Friend WithEvents TimerCheck As System.Windows.Forms.Timer
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCount As System.Windows.Forms.Label
End Class
