<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CurveGridViewControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.cpnlGridView = New BrimeDor.Office.Controls.Free.CurvePanel()
        Me.GridView = New System.Windows.Forms.DataGridView()
        Me.cpnlGridView.SuspendLayout()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cpnlGridView
        '
        Me.cpnlGridView.BackColor = System.Drawing.Color.White
        Me.cpnlGridView.BackColor2 = System.Drawing.Color.White
        Me.cpnlGridView.BorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.cpnlGridView.BorderWidth = 1
        Me.cpnlGridView.Controls.Add(Me.GridView)
        Me.cpnlGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpnlGridView.EnableGradientBackground = False
        Me.cpnlGridView.Location = New System.Drawing.Point(0, 0)
        Me.cpnlGridView.Name = "cpnlGridView"
        Me.cpnlGridView.Padding = New System.Windows.Forms.Padding(10)
        Me.cpnlGridView.Size = New System.Drawing.Size(718, 287)
        Me.cpnlGridView.TabIndex = 0
        '
        'GridView
        '
        Me.GridView.AllowUserToAddRows = False
        Me.GridView.AllowUserToDeleteRows = False
        Me.GridView.AllowUserToResizeColumns = False
        Me.GridView.AllowUserToResizeRows = False
        Me.GridView.BackgroundColor = System.Drawing.Color.White
        Me.GridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridView.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.GridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridView.EnableHeadersVisualStyles = False
        Me.GridView.GridColor = System.Drawing.Color.White
        Me.GridView.Location = New System.Drawing.Point(10, 10)
        Me.GridView.MultiSelect = False
        Me.GridView.Name = "GridView"
        Me.GridView.ReadOnly = True
        Me.GridView.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.GridView.RowHeadersVisible = False
        Me.GridView.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridView.ShowCellErrors = False
        Me.GridView.ShowCellToolTips = False
        Me.GridView.ShowEditingIcon = False
        Me.GridView.ShowRowErrors = False
        Me.GridView.Size = New System.Drawing.Size(698, 267)
        Me.GridView.TabIndex = 1
        '
        'CurveGridViewControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.cpnlGridView)
        Me.DoubleBuffered = True
        Me.Name = "CurveGridViewControl"
        Me.Size = New System.Drawing.Size(718, 287)
        Me.cpnlGridView.ResumeLayout(False)
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cpnlGridView As BrimeDor.Office.Controls.Free.CurvePanel
    Private WithEvents GridView As System.Windows.Forms.DataGridView
End Class
