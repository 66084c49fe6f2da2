<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateFieldControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Dispose method
    ''' </summary>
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
        Me.pnlCalendar = New System.Windows.Forms.Panel()
        Me.Calendar = New BrimeDor.Office.Controls.NullableDatePicker()
        Me.pnlLabel = New System.Windows.Forms.Panel()
        Me.Label = New System.Windows.Forms.Label()
        Me.pnlCalendar.SuspendLayout()
        Me.pnlLabel.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCalendar
        '
        Me.pnlCalendar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCalendar.Controls.Add(Me.Calendar)
        Me.pnlCalendar.Location = New System.Drawing.Point(96, 0)
        Me.pnlCalendar.Name = "pnlCalendar"
        Me.pnlCalendar.Padding = New System.Windows.Forms.Padding(14, 1, 0, 1)
        Me.pnlCalendar.Size = New System.Drawing.Size(167, 26)
        Me.pnlCalendar.TabIndex = 10
        '
        'Calendar
        '
        Me.Calendar.CustomFormat = "dd-MM-yyyy"
        Me.Calendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Calendar.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Calendar.Location = New System.Drawing.Point(14, 1)
        Me.Calendar.Name = "Calendar"
        Me.Calendar.NullValue = "   -  -"
        Me.Calendar.Size = New System.Drawing.Size(153, 20)
        Me.Calendar.TabIndex = 21
        Me.Calendar.Value = New Date(2008, 9, 29, 11, 6, 43, 948)
        '
        'pnlLabel
        '
        Me.pnlLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlLabel.Controls.Add(Me.Label)
        Me.pnlLabel.Location = New System.Drawing.Point(0, 0)
        Me.pnlLabel.Name = "pnlLabel"
        Me.pnlLabel.Size = New System.Drawing.Size(96, 26)
        Me.pnlLabel.TabIndex = 9
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.Location = New System.Drawing.Point(3, 6)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(39, 13)
        Me.Label.TabIndex = 0
        Me.Label.Text = "Label1"
        '
        'DateFieldControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlCalendar)
        Me.Controls.Add(Me.pnlLabel)
        Me.Name = "DateFieldControl"
        Me.Size = New System.Drawing.Size(263, 22)
        Me.pnlCalendar.ResumeLayout(False)
        Me.pnlLabel.ResumeLayout(False)
        Me.pnlLabel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCalendar As System.Windows.Forms.Panel
    Friend WithEvents pnlLabel As System.Windows.Forms.Panel
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents Calendar As BrimeDor.Office.Controls.NullableDatePicker
End Class
