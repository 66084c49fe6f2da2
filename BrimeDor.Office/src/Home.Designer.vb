Partial Class Home

	Friend WithEvents pnlCaption As System.Windows.Forms.Panel
	Friend WithEvents lblCaption As System.Windows.Forms.Label
	Private components As System.ComponentModel.IContainer
	Friend WithEvents pnlHome As System.Windows.Forms.Panel
	Friend WithEvents picCaption As System.Windows.Forms.PictureBox


	'Required by the Windows Form Designer
	'Do not modify the following procedure using the code editor.
	Private Sub InitializeComponent()
		Me.pnlCaption = New System.Windows.Forms.Panel()
		Me.lblCaption = New System.Windows.Forms.Label()
		Me.picCaption = New System.Windows.Forms.PictureBox()
		Me.pnlHome = New System.Windows.Forms.Panel()
		Me.pnlCaption.SuspendLayout()
		CType(Me.picCaption, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'pnlCaption
		'
		Me.pnlCaption.BackColor = System.Drawing.Color.Red
		Me.pnlCaption.Controls.Add(Me.lblCaption)
		Me.pnlCaption.Controls.Add(Me.picCaption)
		Me.pnlCaption.Location = New System.Drawing.Point(3, 3)
		Me.pnlCaption.Margin = New System.Windows.Forms.Padding(0)
		Me.pnlCaption.Name = "pnlCaption"
		Me.pnlCaption.Size = New System.Drawing.Size(211, 65)
		Me.pnlCaption.TabIndex = 23
		'
		'lblCaption
		'
		Me.lblCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCaption.ForeColor = System.Drawing.Color.White
		Me.lblCaption.Location = New System.Drawing.Point(0, 45)
		Me.lblCaption.Margin = New System.Windows.Forms.Padding(0)
		Me.lblCaption.Name = "lblCaption"
		Me.lblCaption.Size = New System.Drawing.Size(121, 17)
		Me.lblCaption.TabIndex = 29
		Me.lblCaption.Text = "Home"
		Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'picCaption
		'
		Me.picCaption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picCaption.Image = SharedImages.Panorama_Blue
		Me.picCaption.Location = New System.Drawing.Point(0, 0)
		Me.picCaption.Margin = New System.Windows.Forms.Padding(0)
		Me.picCaption.Name = "picCaption"
		Me.picCaption.Size = New System.Drawing.Size(210, 45)
		Me.picCaption.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.picCaption.TabIndex = 22
		Me.picCaption.TabStop = False
		'
		'pnlHome
		'
		Me.pnlHome.Location = New System.Drawing.Point(3, 78)
		Me.pnlHome.Margin = New System.Windows.Forms.Padding(0)
		Me.pnlHome.Name = "pnlHome"
		Me.pnlHome.Size = New System.Drawing.Size(207, 270)
		Me.pnlHome.TabIndex = 30
		'
		'Home
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ContainerHeight = 626
		Me.ContainerWidth = 930
		Me.Controls.Add(Me.pnlHome)
		Me.Controls.Add(Me.pnlCaption)
		Me.Name = "Home"
		Me.Size = New System.Drawing.Size(217, 478)
		Me.pnlCaption.ResumeLayout(False)
		CType(Me.picCaption, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
