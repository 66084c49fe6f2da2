<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWizard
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizard))
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.panel_sideimage = New System.Windows.Forms.Panel()
        Me.panel_CheckFail = New System.Windows.Forms.Panel()
        Me.dgCheckFail = New System.Windows.Forms.DataGridView()
        Me.Image = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Item = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Details = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblCheckFail_Message = New System.Windows.Forms.Label()
        Me.panel_welcome = New System.Windows.Forms.Panel()
        Me.lblWelcome_Instruction = New System.Windows.Forms.Label()
        Me.lblWelcome_thankyou = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnLater = New System.Windows.Forms.Button()
        Me.panel_url = New System.Windows.Forms.Panel()
        Me.lblUrl_Error = New System.Windows.Forms.Label()
        Me.chkUrl_RememberMe = New System.Windows.Forms.CheckBox()
        Me.txtUrl_Password = New System.Windows.Forms.TextBox()
        Me.txtUrl_Username = New System.Windows.Forms.TextBox()
        Me.txtUrl_WebAdd = New System.Windows.Forms.TextBox()
        Me.pbUrl_WebAddScreen = New System.Windows.Forms.PictureBox()
        Me.lblUrl_Password = New System.Windows.Forms.Label()
        Me.lblUrl_Username = New System.Windows.Forms.Label()
        Me.lblUrl_WebAdd = New System.Windows.Forms.Label()
        Me.panel_check = New System.Windows.Forms.Panel()
        Me.lblCheck_PleaseWait = New System.Windows.Forms.Label()
        Me.pbCheck_wait = New System.Windows.Forms.PictureBox()
        Me.lblCheck_Message = New System.Windows.Forms.Label()
        Me.panel_congrat = New System.Windows.Forms.Panel()
        Me.pbCongrat = New System.Windows.Forms.PictureBox()
        Me.lblCongrat_Message = New System.Windows.Forms.Label()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.panel_sorry = New System.Windows.Forms.Panel()
        Me.lblSorry_Message = New System.Windows.Forms.Label()
        Me.lblSorry = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.link_MoreInfo = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblHeader_Congrat = New System.Windows.Forms.Label()
        Me.panel_CheckFail.SuspendLayout()
        CType(Me.dgCheckFail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_welcome.SuspendLayout()
        Me.panel_url.SuspendLayout()
        CType(Me.pbUrl_WebAddScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_check.SuspendLayout()
        CType(Me.pbCheck_wait, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_congrat.SuspendLayout()
        CType(Me.pbCongrat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_sorry.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel_sideimage
        '
        Me.panel_sideimage.BackgroundImage = My.Resources.side
        Me.panel_sideimage.Location = New System.Drawing.Point(19, 40)
        Me.panel_sideimage.Name = "panel_sideimage"
        Me.panel_sideimage.Size = New System.Drawing.Size(122, 253)
        Me.panel_sideimage.TabIndex = 0
        '
        'panel_CheckFail
        '
        Me.panel_CheckFail.Controls.Add(Me.dgCheckFail)
        Me.panel_CheckFail.Controls.Add(Me.lblCheckFail_Message)
        Me.panel_CheckFail.Location = New System.Drawing.Point(595, 12)
        Me.panel_CheckFail.Name = "panel_CheckFail"
        Me.panel_CheckFail.Size = New System.Drawing.Size(488, 253)
        Me.panel_CheckFail.TabIndex = 9
        '
        'dgCheckFail
        '
        Me.dgCheckFail.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.dgCheckFail.AllowUserToAddRows = False
        Me.dgCheckFail.AllowUserToDeleteRows = False
        Me.dgCheckFail.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgCheckFail.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgCheckFail.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgCheckFail.BackgroundColor = System.Drawing.Color.White
        Me.dgCheckFail.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgCheckFail.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgCheckFail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCheckFail.ColumnHeadersVisible = False
        Me.dgCheckFail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Image, Me.Item, Me.Details})
        Me.dgCheckFail.Location = New System.Drawing.Point(0, 38)
        Me.dgCheckFail.MultiSelect = False
        Me.dgCheckFail.Name = "dgCheckFail"
        Me.dgCheckFail.ReadOnly = True
        Me.dgCheckFail.RowHeadersVisible = False
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgCheckFail.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgCheckFail.Size = New System.Drawing.Size(485, 197)
        Me.dgCheckFail.TabIndex = 1
        Me.dgCheckFail.TabStop = False
        '
        'Image
        '
        Me.Image.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.NullValue = resources.GetObject("DataGridViewCellStyle12.NullValue")
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.White
        Me.Image.DefaultCellStyle = DataGridViewCellStyle12
        Me.Image.HeaderText = ""
        Me.Image.Name = "Image"
        Me.Image.ReadOnly = True
        Me.Image.Width = 5
        '
        'Item
        '
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Item.DefaultCellStyle = DataGridViewCellStyle13
        Me.Item.HeaderText = "Item"
        Me.Item.Name = "Item"
        Me.Item.ReadOnly = True
        Me.Item.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Item.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Item.Width = 150
        '
        'Details
        '
        Me.Details.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Details.DefaultCellStyle = DataGridViewCellStyle14
        Me.Details.HeaderText = "Details"
        Me.Details.Name = "Details"
        Me.Details.ReadOnly = True
        Me.Details.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Details.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Details.Width = 300
        '
        'lblCheckFail_Message
        '
        Me.lblCheckFail_Message.AutoSize = True
        Me.lblCheckFail_Message.Location = New System.Drawing.Point(3, 15)
        Me.lblCheckFail_Message.Name = "lblCheckFail_Message"
        Me.lblCheckFail_Message.Size = New System.Drawing.Size(40, 13)
        Me.lblCheckFail_Message.TabIndex = 0
        Me.lblCheckFail_Message.Text = "Label1"
        '
        'panel_welcome
        '
        Me.panel_welcome.Controls.Add(Me.lblWelcome_Instruction)
        Me.panel_welcome.Controls.Add(Me.lblWelcome_thankyou)
        Me.panel_welcome.Location = New System.Drawing.Point(156, 40)
        Me.panel_welcome.Name = "panel_welcome"
        Me.panel_welcome.Size = New System.Drawing.Size(351, 253)
        Me.panel_welcome.TabIndex = 1
        '
        'lblWelcome_Instruction
        '
        Me.lblWelcome_Instruction.Location = New System.Drawing.Point(5, 73)
        Me.lblWelcome_Instruction.Name = "lblWelcome_Instruction"
        Me.lblWelcome_Instruction.Size = New System.Drawing.Size(334, 78)
        Me.lblWelcome_Instruction.TabIndex = 66
        '
        'lblWelcome_thankyou
        '
        Me.lblWelcome_thankyou.AutoEllipsis = True
        Me.lblWelcome_thankyou.Font = New System.Drawing.Font("Segoe UI", 14.25!)
        Me.lblWelcome_thankyou.ForeColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblWelcome_thankyou.Location = New System.Drawing.Point(3, 3)
        Me.lblWelcome_thankyou.Name = "lblWelcome_thankyou"
        Me.lblWelcome_thankyou.Size = New System.Drawing.Size(342, 50)
        Me.lblWelcome_thankyou.TabIndex = 60
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(432, 316)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 4
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnLater
        '
        Me.btnLater.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnLater.Location = New System.Drawing.Point(19, 316)
        Me.btnLater.Name = "btnLater"
        Me.btnLater.Size = New System.Drawing.Size(75, 23)
        Me.btnLater.TabIndex = 7
        Me.btnLater.Text = "Later"
        Me.btnLater.UseVisualStyleBackColor = True
        '
        'panel_url
        '
        Me.panel_url.Controls.Add(Me.lblUrl_Error)
        Me.panel_url.Controls.Add(Me.chkUrl_RememberMe)
        Me.panel_url.Controls.Add(Me.txtUrl_Password)
        Me.panel_url.Controls.Add(Me.txtUrl_Username)
        Me.panel_url.Controls.Add(Me.txtUrl_WebAdd)
        Me.panel_url.Controls.Add(Me.pbUrl_WebAddScreen)
        Me.panel_url.Controls.Add(Me.lblUrl_Password)
        Me.panel_url.Controls.Add(Me.lblUrl_Username)
        Me.panel_url.Controls.Add(Me.lblUrl_WebAdd)
        Me.panel_url.Location = New System.Drawing.Point(19, 415)
        Me.panel_url.Name = "panel_url"
        Me.panel_url.Size = New System.Drawing.Size(352, 263)
        Me.panel_url.TabIndex = 99
        Me.panel_url.TabStop = True
        '
        'lblUrl_Error
        '
        Me.lblUrl_Error.ForeColor = System.Drawing.Color.Red
        Me.lblUrl_Error.Location = New System.Drawing.Point(3, 219)
        Me.lblUrl_Error.Name = "lblUrl_Error"
        Me.lblUrl_Error.Size = New System.Drawing.Size(316, 42)
        Me.lblUrl_Error.TabIndex = 12
        Me.lblUrl_Error.Text = "line1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "line2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "line3"
        Me.lblUrl_Error.Visible = False
        '
        'chkUrl_RememberMe
        '
        Me.chkUrl_RememberMe.AutoSize = True
        Me.chkUrl_RememberMe.Location = New System.Drawing.Point(106, 188)
        Me.chkUrl_RememberMe.Name = "chkUrl_RememberMe"
        Me.chkUrl_RememberMe.Size = New System.Drawing.Size(82, 17)
        Me.chkUrl_RememberMe.TabIndex = 11
        Me.chkUrl_RememberMe.Text = "CheckBox1"
        Me.chkUrl_RememberMe.UseVisualStyleBackColor = True
        '
        'txtUrl_Password
        '
        Me.txtUrl_Password.Location = New System.Drawing.Point(106, 163)
        Me.txtUrl_Password.Name = "txtUrl_Password"
        Me.txtUrl_Password.Size = New System.Drawing.Size(218, 22)
        Me.txtUrl_Password.TabIndex = 9
        Me.txtUrl_Password.UseSystemPasswordChar = True
        '
        'txtUrl_Username
        '
        Me.txtUrl_Username.Location = New System.Drawing.Point(106, 133)
        Me.txtUrl_Username.Name = "txtUrl_Username"
        Me.txtUrl_Username.Size = New System.Drawing.Size(218, 22)
        Me.txtUrl_Username.TabIndex = 8
        '
        'txtUrl_WebAdd
        '
        Me.txtUrl_WebAdd.Location = New System.Drawing.Point(106, 1)
        Me.txtUrl_WebAdd.Name = "txtUrl_WebAdd"
        Me.txtUrl_WebAdd.Size = New System.Drawing.Size(218, 22)
        Me.txtUrl_WebAdd.TabIndex = 0
        '
        'pbUrl_WebAddScreen
        '
        Me.pbUrl_WebAddScreen.Image = My.Resources.webaddress1
        Me.pbUrl_WebAddScreen.Location = New System.Drawing.Point(3, 27)
        Me.pbUrl_WebAddScreen.Name = "pbUrl_WebAddScreen"
        Me.pbUrl_WebAddScreen.Size = New System.Drawing.Size(337, 91)
        Me.pbUrl_WebAddScreen.TabIndex = 6
        Me.pbUrl_WebAddScreen.TabStop = False
        '
        'lblUrl_Password
        '
        Me.lblUrl_Password.AutoSize = True
        Me.lblUrl_Password.Location = New System.Drawing.Point(3, 167)
        Me.lblUrl_Password.Name = "lblUrl_Password"
        Me.lblUrl_Password.Size = New System.Drawing.Size(13, 13)
        Me.lblUrl_Password.TabIndex = 5
        Me.lblUrl_Password.Text = "3"
        '
        'lblUrl_Username
        '
        Me.lblUrl_Username.AutoSize = True
        Me.lblUrl_Username.Location = New System.Drawing.Point(3, 136)
        Me.lblUrl_Username.Name = "lblUrl_Username"
        Me.lblUrl_Username.Size = New System.Drawing.Size(13, 13)
        Me.lblUrl_Username.TabIndex = 4
        Me.lblUrl_Username.Text = "2"
        '
        'lblUrl_WebAdd
        '
        Me.lblUrl_WebAdd.AutoSize = True
        Me.lblUrl_WebAdd.Location = New System.Drawing.Point(3, 4)
        Me.lblUrl_WebAdd.Name = "lblUrl_WebAdd"
        Me.lblUrl_WebAdd.Size = New System.Drawing.Size(13, 13)
        Me.lblUrl_WebAdd.TabIndex = 3
        Me.lblUrl_WebAdd.Text = "1"
        '
        'panel_check
        '
        Me.panel_check.Controls.Add(Me.lblCheck_PleaseWait)
        Me.panel_check.Controls.Add(Me.pbCheck_wait)
        Me.panel_check.Controls.Add(Me.lblCheck_Message)
        Me.panel_check.Location = New System.Drawing.Point(387, 527)
        Me.panel_check.Name = "panel_check"
        Me.panel_check.Size = New System.Drawing.Size(352, 253)
        Me.panel_check.TabIndex = 8
        '
        'lblCheck_PleaseWait
        '
        Me.lblCheck_PleaseWait.Location = New System.Drawing.Point(29, 59)
        Me.lblCheck_PleaseWait.Name = "lblCheck_PleaseWait"
        Me.lblCheck_PleaseWait.Size = New System.Drawing.Size(206, 18)
        Me.lblCheck_PleaseWait.TabIndex = 2
        Me.lblCheck_PleaseWait.Text = "Label1"
        '
        'pbCheck_wait
        '
        Me.pbCheck_wait.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbCheck_wait.Image = CType(resources.GetObject("pbCheck_wait.Image"), System.Drawing.Image)
        Me.pbCheck_wait.Location = New System.Drawing.Point(8, 59)
        Me.pbCheck_wait.Name = "pbCheck_wait"
        Me.pbCheck_wait.Size = New System.Drawing.Size(16, 16)
        Me.pbCheck_wait.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbCheck_wait.TabIndex = 1
        Me.pbCheck_wait.TabStop = False
        '
        'lblCheck_Message
        '
        Me.lblCheck_Message.AutoSize = True
        Me.lblCheck_Message.Location = New System.Drawing.Point(5, 8)
        Me.lblCheck_Message.Name = "lblCheck_Message"
        Me.lblCheck_Message.Size = New System.Drawing.Size(40, 13)
        Me.lblCheck_Message.TabIndex = 0
        Me.lblCheck_Message.Text = "Label1"
        '
        'panel_congrat
        '
        Me.panel_congrat.Controls.Add(Me.pbCongrat)
        Me.panel_congrat.Controls.Add(Me.lblCongrat_Message)
        Me.panel_congrat.Location = New System.Drawing.Point(595, 271)
        Me.panel_congrat.Name = "panel_congrat"
        Me.panel_congrat.Size = New System.Drawing.Size(492, 253)
        Me.panel_congrat.TabIndex = 10
        '
        'pbCongrat
        '
        Me.pbCongrat.Image = My.Resources.Congrat1
        Me.pbCongrat.Location = New System.Drawing.Point(0, 47)
        Me.pbCongrat.Name = "pbCongrat"
        Me.pbCongrat.Size = New System.Drawing.Size(491, 179)
        Me.pbCongrat.TabIndex = 1
        Me.pbCongrat.TabStop = False
        '
        'lblCongrat_Message
        '
        Me.lblCongrat_Message.AutoSize = True
        Me.lblCongrat_Message.Location = New System.Drawing.Point(-3, 15)
        Me.lblCongrat_Message.Name = "lblCongrat_Message"
        Me.lblCongrat_Message.Size = New System.Drawing.Size(40, 26)
        Me.lblCongrat_Message.TabIndex = 98
        Me.lblCongrat_Message.Text = "Label1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Label2"
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.lblHeader.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblHeader.Location = New System.Drawing.Point(16, 12)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(51, 17)
        Me.lblHeader.TabIndex = 11
        Me.lblHeader.Text = "Header"
        '
        'panel_sorry
        '
        Me.panel_sorry.Controls.Add(Me.lblSorry_Message)
        Me.panel_sorry.Controls.Add(Me.lblSorry)
        Me.panel_sorry.Location = New System.Drawing.Point(745, 527)
        Me.panel_sorry.Name = "panel_sorry"
        Me.panel_sorry.Size = New System.Drawing.Size(352, 253)
        Me.panel_sorry.TabIndex = 12
        '
        'lblSorry_Message
        '
        Me.lblSorry_Message.AutoSize = True
        Me.lblSorry_Message.Location = New System.Drawing.Point(24, 53)
        Me.lblSorry_Message.Name = "lblSorry_Message"
        Me.lblSorry_Message.Size = New System.Drawing.Size(40, 13)
        Me.lblSorry_Message.TabIndex = 1
        Me.lblSorry_Message.Text = "Label1"
        '
        'lblSorry
        '
        Me.lblSorry.AutoSize = True
        Me.lblSorry.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSorry.ForeColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblSorry.Location = New System.Drawing.Point(22, 3)
        Me.lblSorry.Name = "lblSorry"
        Me.lblSorry.Size = New System.Drawing.Size(67, 25)
        Me.lblSorry.TabIndex = 0
        Me.lblSorry.Text = "Label1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 10000
        '
        'link_MoreInfo
        '
        Me.link_MoreInfo.AutoSize = True
        Me.link_MoreInfo.Location = New System.Drawing.Point(153, 321)
        Me.link_MoreInfo.Name = "link_MoreInfo"
        Me.link_MoreInfo.Size = New System.Drawing.Size(0, 13)
        Me.link_MoreInfo.TabIndex = 13
        '
        'GroupBox1
        '
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox1.Location = New System.Drawing.Point(19, 305)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(487, 2)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'lblHeader_Congrat
        '
        Me.lblHeader_Congrat.AutoSize = True
        Me.lblHeader_Congrat.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader_Congrat.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblHeader_Congrat.Location = New System.Drawing.Point(15, 8)
        Me.lblHeader_Congrat.Name = "lblHeader_Congrat"
        Me.lblHeader_Congrat.Size = New System.Drawing.Size(121, 21)
        Me.lblHeader_Congrat.TabIndex = 15
        Me.lblHeader_Congrat.Text = "Congratulations"
        Me.lblHeader_Congrat.Visible = False
        '
        'frmWizard
        '
        Me.AcceptButton = Me.btnNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnLater
        Me.ClientSize = New System.Drawing.Size(531, 357)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblHeader_Congrat)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.link_MoreInfo)
        Me.Controls.Add(Me.panel_sorry)
        Me.Controls.Add(Me.panel_check)
        Me.Controls.Add(Me.panel_CheckFail)
        Me.Controls.Add(Me.panel_url)
        Me.Controls.Add(Me.panel_congrat)
        Me.Controls.Add(Me.panel_welcome)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btnLater)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.panel_sideimage)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.TopMost = True
        Me.panel_CheckFail.ResumeLayout(False)
        Me.panel_CheckFail.PerformLayout()
        CType(Me.dgCheckFail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_welcome.ResumeLayout(False)
        Me.panel_url.ResumeLayout(False)
        Me.panel_url.PerformLayout()
        CType(Me.pbUrl_WebAddScreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_check.ResumeLayout(False)
        Me.panel_check.PerformLayout()
        CType(Me.pbCheck_wait, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_congrat.ResumeLayout(False)
        Me.panel_congrat.PerformLayout()
        CType(Me.pbCongrat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_sorry.ResumeLayout(False)
        Me.panel_sorry.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panel_sideimage As System.Windows.Forms.Panel
    Friend WithEvents panel_welcome As System.Windows.Forms.Panel
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnLater As System.Windows.Forms.Button
    Friend WithEvents lblWelcome_thankyou As System.Windows.Forms.Label
    Friend WithEvents lblWelcome_Instruction As System.Windows.Forms.Label
    Friend WithEvents panel_url As System.Windows.Forms.Panel
    Friend WithEvents lblUrl_WebAdd As System.Windows.Forms.Label
    Friend WithEvents lblUrl_Password As System.Windows.Forms.Label
    Friend WithEvents lblUrl_Username As System.Windows.Forms.Label
    Friend WithEvents txtUrl_WebAdd As System.Windows.Forms.TextBox
    Friend WithEvents pbUrl_WebAddScreen As System.Windows.Forms.PictureBox
    Friend WithEvents txtUrl_Password As System.Windows.Forms.TextBox
    Friend WithEvents txtUrl_Username As System.Windows.Forms.TextBox
    Friend WithEvents chkUrl_RememberMe As System.Windows.Forms.CheckBox
    Friend WithEvents panel_check As System.Windows.Forms.Panel
    Friend WithEvents lblCheck_Message As System.Windows.Forms.Label
    Friend WithEvents pbCheck_wait As System.Windows.Forms.PictureBox
    Friend WithEvents lblCheck_PleaseWait As System.Windows.Forms.Label
    Friend WithEvents panel_CheckFail As System.Windows.Forms.Panel
    Friend WithEvents lblCheckFail_Message As System.Windows.Forms.Label
    Friend WithEvents panel_congrat As System.Windows.Forms.Panel
    Friend WithEvents lblCongrat_Message As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents pbCongrat As System.Windows.Forms.PictureBox
    Friend WithEvents lblUrl_Error As System.Windows.Forms.Label
    Friend WithEvents panel_sorry As System.Windows.Forms.Panel
    Friend WithEvents lblSorry As System.Windows.Forms.Label
    Friend WithEvents lblSorry_Message As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents dgCheckFail As System.Windows.Forms.DataGridView
    Friend WithEvents link_MoreInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblHeader_Congrat As System.Windows.Forms.Label
    Friend WithEvents Image As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Item As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Details As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
