<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountMappingListingForm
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
        Me.AccountMappingListPanel = New System.Windows.Forms.Panel()
        Me.AccountMappingCurveGridView = New BrimeDor.Office.Controls.CurveGridViewControl()
        Me.pnlControls = New System.Windows.Forms.Panel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.AccountMappingListPanel.SuspendLayout()
        Me.pnlControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'AccountMappingListPanel
        '
        Me.AccountMappingListPanel.BackColor = System.Drawing.Color.White
        Me.AccountMappingListPanel.Controls.Add(Me.AccountMappingCurveGridView)
        Me.AccountMappingListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AccountMappingListPanel.Location = New System.Drawing.Point(0, 0)
        Me.AccountMappingListPanel.Name = "AccountMappingListPanel"
        Me.AccountMappingListPanel.Padding = New System.Windows.Forms.Padding(7)
        Me.AccountMappingListPanel.Size = New System.Drawing.Size(701, 323)
        Me.AccountMappingListPanel.TabIndex = 0
        '
        'AccountMappingCurveGridView
        '
        Me.AccountMappingCurveGridView.BackColor = System.Drawing.Color.White
        Me.AccountMappingCurveGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AccountMappingCurveGridView.Location = New System.Drawing.Point(7, 7)
        Me.AccountMappingCurveGridView.Name = "AccountMappingCurveGridView"
        Me.AccountMappingCurveGridView.Size = New System.Drawing.Size(687, 309)
        Me.AccountMappingCurveGridView.TabIndex = 0
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.btnOk)
        Me.pnlControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlControls.Location = New System.Drawing.Point(0, 323)
        Me.pnlControls.MinimumSize = New System.Drawing.Size(0, 45)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(701, 45)
        Me.pnlControls.TabIndex = 5
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(614, 10)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 5
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'AccountMappingListingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(701, 368)
        Me.Controls.Add(Me.AccountMappingListPanel)
        Me.Controls.Add(Me.pnlControls)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccountMappingListingForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calvetro Synergy Enterprise"
        Me.AccountMappingListPanel.ResumeLayout(False)
        Me.pnlControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AccountMappingListPanel As System.Windows.Forms.Panel
    Friend WithEvents AccountMappingCurveGridView As BrimeDor.Office.Controls.CurveGridViewControl
    Friend WithEvents pnlControls As System.Windows.Forms.Panel
    Friend WithEvents btnOk As System.Windows.Forms.Button
End Class
