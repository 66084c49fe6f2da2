<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalvetroTaskPaneManager
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ETPToolStrip = New System.Windows.Forms.ToolStrip
        Me.cboLoadedPlugIns = New System.Windows.Forms.ToolStripComboBox
        Me.TSBtnBack = New System.Windows.Forms.ToolStripButton
        Me.TSBtnForward = New System.Windows.Forms.ToolStripButton
        Me.TSRecentPlugIns = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSBtnHome = New System.Windows.Forms.ToolStripButton
        Me.TSBtnPlugInsRegistration = New System.Windows.Forms.ToolStripButton
        Me.TSBtnHomeCustomize = New System.Windows.Forms.ToolStripButton
        Me.ETPStatusStrip = New System.Windows.Forms.StatusStrip
        Me.ETPStatusStripLblCalvetroPowered = New System.Windows.Forms.ToolStripStatusLabel
        Me.ETPStatusStripProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.ETPToolStrip.SuspendLayout()
        Me.ETPStatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ETPToolStrip
        '
        Me.ETPToolStrip.AutoSize = False
        Me.ETPToolStrip.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ETPToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ETPToolStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ETPToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cboLoadedPlugIns, Me.TSBtnBack, Me.TSBtnForward, Me.TSRecentPlugIns, Me.TSBtnHome, Me.TSBtnPlugInsRegistration, Me.TSBtnHomeCustomize})
        Me.ETPToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ETPToolStrip.Name = "ETPToolStrip"
        Me.ETPToolStrip.Padding = New System.Windows.Forms.Padding(0)
        Me.ETPToolStrip.Size = New System.Drawing.Size(305, 23)
        Me.ETPToolStrip.Stretch = True
        Me.ETPToolStrip.TabIndex = 0
        Me.ETPToolStrip.Text = "toolStrip1"
        '
        'cboLoadedPlugIns
        '
        Me.cboLoadedPlugIns.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboLoadedPlugIns.AutoSize = False
        Me.cboLoadedPlugIns.DropDownHeight = 110
        Me.cboLoadedPlugIns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoadedPlugIns.DropDownWidth = 122
        Me.cboLoadedPlugIns.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.cboLoadedPlugIns.IntegralHeight = False
        Me.cboLoadedPlugIns.MaxDropDownItems = 9
        Me.cboLoadedPlugIns.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.cboLoadedPlugIns.Name = "cboLoadedPlugIns"
        Me.cboLoadedPlugIns.Size = New System.Drawing.Size(20, 21)
        Me.cboLoadedPlugIns.Visible = False
        '
        'TSBtnBack
        '
        Me.TSBtnBack.AutoSize = False
        Me.TSBtnBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnBack.Image = Global.BrimeDor.Office.My.Resources.SharedImages.Back
        Me.TSBtnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TSBtnBack.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSBtnBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.TSBtnBack.Name = "TSBtnBack"
        Me.TSBtnBack.Size = New System.Drawing.Size(21, 20)
        Me.TSBtnBack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TSBtnBack.ToolTipText = "Back"
        '
        'TSBtnForward
        '
        Me.TSBtnForward.AutoSize = False
        Me.TSBtnForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnForward.Image = Global.BrimeDor.Office.My.Resources.SharedImages.Forward
        Me.TSBtnForward.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TSBtnForward.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSBtnForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnForward.Margin = New System.Windows.Forms.Padding(0)
        Me.TSBtnForward.Name = "TSBtnForward"
        Me.TSBtnForward.Size = New System.Drawing.Size(21, 20)
        Me.TSBtnForward.ToolTipText = "Forward"
        '
        'TSRecentPlugIns
        '
        Me.TSRecentPlugIns.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.TSRecentPlugIns.Name = "TSRecentPlugIns"
        Me.TSRecentPlugIns.Size = New System.Drawing.Size(13, 20)
        Me.TSRecentPlugIns.Text = "RecentPlugIns"
        '
        'TSBtnHome
        '
        Me.TSBtnHome.AutoSize = False
        Me.TSBtnHome.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnHome.Image = Global.BrimeDor.Office.My.Resources.SharedImages.Home
        Me.TSBtnHome.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSBtnHome.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnHome.Margin = New System.Windows.Forms.Padding(0)
        Me.TSBtnHome.Name = "TSBtnHome"
        Me.TSBtnHome.Size = New System.Drawing.Size(22, 20)
        Me.TSBtnHome.Text = "Home"
        '
        'TSBtnPlugInsRegistration
        '
        Me.TSBtnPlugInsRegistration.AutoSize = False
        Me.TSBtnPlugInsRegistration.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnPlugInsRegistration.Image = Global.BrimeDor.Office.My.Resources.SharedImages.Maintain
        Me.TSBtnPlugInsRegistration.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSBtnPlugInsRegistration.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnPlugInsRegistration.Margin = New System.Windows.Forms.Padding(0)
        Me.TSBtnPlugInsRegistration.Name = "TSBtnPlugInsRegistration"
        Me.TSBtnPlugInsRegistration.Size = New System.Drawing.Size(21, 20)
        Me.TSBtnPlugInsRegistration.Text = "PlugIns Registration"
        '
        'TSBtnHomeCustomize
        '
        Me.TSBtnHomeCustomize.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSBtnHomeCustomize.AutoSize = False
        Me.TSBtnHomeCustomize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBtnHomeCustomize.Image = Global.BrimeDor.Office.My.Resources.SharedImages.Customize
        Me.TSBtnHomeCustomize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnHomeCustomize.Name = "TSBtnHomeCustomize"
        Me.TSBtnHomeCustomize.Size = New System.Drawing.Size(22, 20)
        Me.TSBtnHomeCustomize.Text = "Customize Home Page"
        '
        'ETPStatusStrip
        '
        Me.ETPStatusStrip.AutoSize = False
        Me.ETPStatusStrip.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ETPStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ETPStatusStripLblCalvetroPowered, Me.ETPStatusStripProgressBar})
        Me.ETPStatusStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ETPStatusStrip.Location = New System.Drawing.Point(0, 375)
        Me.ETPStatusStrip.Name = "ETPStatusStrip"
        Me.ETPStatusStrip.Size = New System.Drawing.Size(305, 32)
        Me.ETPStatusStrip.SizingGrip = False
        Me.ETPStatusStrip.TabIndex = 1
        '
        'ETPStatusStripLblCalvetroPowered
        '
        Me.ETPStatusStripLblCalvetroPowered.AutoSize = False
        Me.ETPStatusStripLblCalvetroPowered.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ETPStatusStripLblCalvetroPowered.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ETPStatusStripLblCalvetroPowered.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ETPStatusStripLblCalvetroPowered.Image = Global.BrimeDor.Office.My.Resources.SharedImages.Calvetro_Logo
        Me.ETPStatusStripLblCalvetroPowered.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ETPStatusStripLblCalvetroPowered.Name = "ETPStatusStripLblCalvetroPowered"
        Me.ETPStatusStripLblCalvetroPowered.Size = New System.Drawing.Size(105, 30)
        Me.ETPStatusStripLblCalvetroPowered.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ETPStatusStripProgressBar
        '
        Me.ETPStatusStripProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ETPStatusStripProgressBar.AutoSize = False
        Me.ETPStatusStripProgressBar.BackColor = System.Drawing.SystemColors.Control
        Me.ETPStatusStripProgressBar.Name = "ETPStatusStripProgressBar"
        Me.ETPStatusStripProgressBar.Size = New System.Drawing.Size(110, 18)
        '
        'CalvetroTaskPaneManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.ETPStatusStrip)
        Me.Controls.Add(Me.ETPToolStrip)
        Me.Name = "CalvetroTaskPaneManager"
        Me.Size = New System.Drawing.Size(305, 407)
        Me.ETPToolStrip.ResumeLayout(False)
        Me.ETPToolStrip.PerformLayout()
        Me.ETPStatusStrip.ResumeLayout(False)
        Me.ETPStatusStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TSBtnPlugInsRegistration As System.Windows.Forms.ToolStripButton
    Friend WithEvents cboLoadedPlugIns As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSBtnHome As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents ETPToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ETPStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ETPStatusStripLblCalvetroPowered As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ETPStatusStripProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents TSRecentPlugIns As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSBtnHomeCustomize As System.Windows.Forms.ToolStripButton

End Class
