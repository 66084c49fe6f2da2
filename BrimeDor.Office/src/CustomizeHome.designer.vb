<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CustomizeHome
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
        Me.components = New System.ComponentModel.Container
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnReset = New System.Windows.Forms.Button
        Me.btnAddAll = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.imgLstSelected = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlSelItemAttr = New System.Windows.Forms.Panel
        Me.chkIsSection = New System.Windows.Forms.CheckBox
        Me.lblInitialNavigateToParam = New System.Windows.Forms.Label
        Me.lblImageDescription = New System.Windows.Forms.Label
        Me.btnImage = New System.Windows.Forms.Button
        Me.lblmage = New System.Windows.Forms.Label
        Me.txtNavigateToParam = New System.Windows.Forms.TextBox
        Me.lblNavigateToParam = New System.Windows.Forms.Label
        Me.txtCaption = New System.Windows.Forms.TextBox
        Me.lblCaption = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.pnlSelItemAttr.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(93, 330)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 22)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(3, 330)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(81, 22)
        Me.btnOk.TabIndex = 11
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.btnReset)
        Me.Panel1.Controls.Add(Me.btnAddAll)
        Me.Panel1.Controls.Add(Me.btnRemove)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnDown)
        Me.Panel1.Controls.Add(Me.btnUp)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(478, 262)
        Me.Panel1.TabIndex = 10
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnReset.Location = New System.Drawing.Point(424, 189)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(47, 22)
        Me.btnReset.TabIndex = 10
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = False
        Me.btnReset.Visible = False
        '
        'btnAddAll
        '
        Me.btnAddAll.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAddAll.Location = New System.Drawing.Point(424, 161)
        Me.btnAddAll.Name = "btnAddAll"
        Me.btnAddAll.Size = New System.Drawing.Size(47, 22)
        Me.btnAddAll.TabIndex = 9
        Me.btnAddAll.Text = "AddAll"
        Me.btnAddAll.UseVisualStyleBackColor = False
        Me.btnAddAll.Visible = False
        '
        'btnRemove
        '
        Me.btnRemove.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnRemove.Location = New System.Drawing.Point(204, 120)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(47, 22)
        Me.btnRemove.TabIndex = 8
        Me.btnRemove.Text = "<<"
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAdd.Location = New System.Drawing.Point(204, 92)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(47, 22)
        Me.btnAdd.TabIndex = 7
        Me.btnAdd.Text = ">>"
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'btnDown
        '
        Me.btnDown.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnDown.Location = New System.Drawing.Point(424, 120)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(47, 22)
        Me.btnDown.TabIndex = 6
        Me.btnDown.Text = "Down"
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnUp.Location = New System.Drawing.Point(424, 92)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(47, 22)
        Me.btnUp.TabIndex = 3
        Me.btnUp.Text = "Up"
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'imgLstSelected
        '
        Me.imgLstSelected.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgLstSelected.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgLstSelected.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlSelItemAttr
        '
        Me.pnlSelItemAttr.BackColor = System.Drawing.SystemColors.Window
        Me.pnlSelItemAttr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSelItemAttr.Controls.Add(Me.chkIsSection)
        Me.pnlSelItemAttr.Controls.Add(Me.lblInitialNavigateToParam)
        Me.pnlSelItemAttr.Controls.Add(Me.lblImageDescription)
        Me.pnlSelItemAttr.Controls.Add(Me.btnImage)
        Me.pnlSelItemAttr.Controls.Add(Me.lblmage)
        Me.pnlSelItemAttr.Controls.Add(Me.txtNavigateToParam)
        Me.pnlSelItemAttr.Controls.Add(Me.lblNavigateToParam)
        Me.pnlSelItemAttr.Controls.Add(Me.txtCaption)
        Me.pnlSelItemAttr.Controls.Add(Me.lblCaption)
        Me.pnlSelItemAttr.Location = New System.Drawing.Point(3, 268)
        Me.pnlSelItemAttr.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSelItemAttr.Name = "pnlSelItemAttr"
        Me.pnlSelItemAttr.Size = New System.Drawing.Size(478, 53)
        Me.pnlSelItemAttr.TabIndex = 13
        '
        'chkIsSection
        '
        Me.chkIsSection.AutoSize = True
        Me.chkIsSection.Enabled = False
        Me.chkIsSection.Location = New System.Drawing.Point(409, 7)
        Me.chkIsSection.Name = "chkIsSection"
        Me.chkIsSection.Size = New System.Drawing.Size(62, 17)
        Me.chkIsSection.TabIndex = 10
        Me.chkIsSection.Text = "Section"
        Me.chkIsSection.UseVisualStyleBackColor = True
        '
        'lblInitialNavigateToParam
        '
        Me.lblInitialNavigateToParam.Location = New System.Drawing.Point(321, 27)
        Me.lblInitialNavigateToParam.Name = "lblInitialNavigateToParam"
        Me.lblInitialNavigateToParam.Size = New System.Drawing.Size(150, 20)
        Me.lblInitialNavigateToParam.TabIndex = 8
        Me.lblInitialNavigateToParam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblImageDescription
        '
        Me.lblImageDescription.Location = New System.Drawing.Point(107, 50)
        Me.lblImageDescription.Name = "lblImageDescription"
        Me.lblImageDescription.Size = New System.Drawing.Size(369, 20)
        Me.lblImageDescription.TabIndex = 6
        Me.lblImageDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblImageDescription.Visible = False
        '
        'btnImage
        '
        Me.btnImage.Location = New System.Drawing.Point(78, 27)
        Me.btnImage.Margin = New System.Windows.Forms.Padding(0)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Size = New System.Drawing.Size(25, 20)
        Me.btnImage.TabIndex = 5
        Me.btnImage.Text = "..."
        Me.btnImage.UseVisualStyleBackColor = True
        '
        'lblmage
        '
        Me.lblmage.Location = New System.Drawing.Point(3, 27)
        Me.lblmage.Name = "lblmage"
        Me.lblmage.Size = New System.Drawing.Size(66, 20)
        Me.lblmage.TabIndex = 4
        Me.lblmage.Text = "Icon"
        Me.lblmage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNavigateToParam
        '
        Me.txtNavigateToParam.Location = New System.Drawing.Point(234, 27)
        Me.txtNavigateToParam.Name = "txtNavigateToParam"
        Me.txtNavigateToParam.Size = New System.Drawing.Size(237, 20)
        Me.txtNavigateToParam.TabIndex = 3
        Me.txtNavigateToParam.Visible = False
        '
        'lblNavigateToParam
        '
        Me.lblNavigateToParam.Location = New System.Drawing.Point(161, 26)
        Me.lblNavigateToParam.Name = "lblNavigateToParam"
        Me.lblNavigateToParam.Size = New System.Drawing.Size(76, 20)
        Me.lblNavigateToParam.TabIndex = 2
        Me.lblNavigateToParam.Text = "Input Values"
        Me.lblNavigateToParam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(78, 3)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(325, 20)
        Me.txtCaption.TabIndex = 1
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(3, 3)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(66, 20)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "Caption"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomizeHome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 374)
        Me.Controls.Add(Me.pnlSelItemAttr)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "CustomizeHome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customize Calvetro Task Pane Home"
        Me.Panel1.ResumeLayout(False)
        Me.pnlSelItemAttr.ResumeLayout(False)
        Me.pnlSelItemAttr.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnAddAll As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents imgLstSelected As System.Windows.Forms.ImageList
    Friend WithEvents pnlSelItemAttr As System.Windows.Forms.Panel
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents btnImage As System.Windows.Forms.Button
    Friend WithEvents lblmage As System.Windows.Forms.Label
    Friend WithEvents txtNavigateToParam As System.Windows.Forms.TextBox
    Friend WithEvents lblNavigateToParam As System.Windows.Forms.Label
    Friend WithEvents lblImageDescription As System.Windows.Forms.Label
    Friend WithEvents lblInitialNavigateToParam As System.Windows.Forms.Label
    Friend WithEvents chkIsSection As System.Windows.Forms.CheckBox
End Class
