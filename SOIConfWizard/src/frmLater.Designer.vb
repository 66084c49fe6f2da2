<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLater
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLater))
        Me.picbox_later = New System.Windows.Forms.PictureBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblLaterContent = New System.Windows.Forms.Label
        CType(Me.picbox_later, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picbox_later
        '
        Me.picbox_later.Image = My.Resources.Resources.information_sysconfirm
        Me.picbox_later.Location = New System.Drawing.Point(23, 18)
        Me.picbox_later.Name = "picbox_later"
        Me.picbox_later.Size = New System.Drawing.Size(31, 34)
        Me.picbox_later.TabIndex = 3
        Me.picbox_later.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(162, 92)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblLaterContent
        '
        Me.lblLaterContent.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLaterContent.Location = New System.Drawing.Point(76, 18)
        Me.lblLaterContent.Name = "lblLaterContent"
        Me.lblLaterContent.Size = New System.Drawing.Size(305, 63)
        Me.lblLaterContent.TabIndex = 67
        '
        'frmLater
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 135)
        Me.Controls.Add(Me.lblLaterContent)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.picbox_later)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLater"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Later"
        CType(Me.picbox_later, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picbox_later As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblLaterContent As System.Windows.Forms.Label
End Class
