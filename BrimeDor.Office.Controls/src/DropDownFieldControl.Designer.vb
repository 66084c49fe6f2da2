<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DropDownFieldControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' This ensures that everything is properly disposed of
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If (Not (components Is Nothing)) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try

        Me._dataPropertyAndFieldList.Clear()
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
        Me.pnlComboBox = New System.Windows.Forms.Panel()
        Me.ComboBox = New System.Windows.Forms.ComboBox()
        Me.pnlDropDownFieldControl = New System.Windows.Forms.Panel()
        Me.pnlDropDownTextField = New System.Windows.Forms.Panel()
        Me.DropDownTextField = New System.Windows.Forms.TextBox()
        Me.pnlLabel.SuspendLayout()
        Me.pnlComboBox.SuspendLayout()
        Me.pnlDropDownFieldControl.SuspendLayout()
        Me.pnlDropDownTextField.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLabel
        '
        Me.pnlLabel.AutoSize = True
        Me.pnlLabel.BackColor = System.Drawing.Color.Transparent
        Me.pnlLabel.Controls.Add(Me.Label)
        Me.pnlLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLabel.Location = New System.Drawing.Point(0, 0)
        Me.pnlLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.pnlLabel.MinimumSize = New System.Drawing.Size(100, 22)
        Me.pnlLabel.Name = "pnlLabel"
        Me.pnlLabel.Padding = New System.Windows.Forms.Padding(0, 1, 7, 1)
        Me.pnlLabel.Size = New System.Drawing.Size(100, 28)
        Me.pnlLabel.TabIndex = 1
        '
        'Label
        '
        Me.Label.AutoEllipsis = True
        Me.Label.AutoSize = True
        Me.Label.BackColor = System.Drawing.Color.Transparent
        Me.Label.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label.Location = New System.Drawing.Point(60, 1)
        Me.Label.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(33, 13)
        Me.Label.TabIndex = 0
        Me.Label.Text = "Label"
        '
        'pnlComboBox
        '
        Me.pnlComboBox.AutoSize = True
        Me.pnlComboBox.BackColor = System.Drawing.Color.Transparent
        Me.pnlComboBox.Controls.Add(Me.ComboBox)
        Me.pnlComboBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlComboBox.Location = New System.Drawing.Point(100, 0)
        Me.pnlComboBox.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlComboBox.MaximumSize = New System.Drawing.Size(400, 0)
        Me.pnlComboBox.MinimumSize = New System.Drawing.Size(100, 22)
        Me.pnlComboBox.Name = "pnlComboBox"
        Me.pnlComboBox.Padding = New System.Windows.Forms.Padding(14, 2, 0, 1)
        Me.pnlComboBox.Size = New System.Drawing.Size(154, 28)
        Me.pnlComboBox.TabIndex = 4
        '
        'ComboBox
        '
        Me.ComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.ComboBox.DropDownWidth = 120
        Me.ComboBox.FormattingEnabled = True
        Me.ComboBox.Location = New System.Drawing.Point(14, 2)
        Me.ComboBox.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ComboBox.MaximumSize = New System.Drawing.Size(500, 0)
        Me.ComboBox.MinimumSize = New System.Drawing.Size(100, 0)
        Me.ComboBox.Name = "ComboBox"
        Me.ComboBox.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox.TabIndex = 0
        '
        'pnlDropDownFieldControl
        '
        Me.pnlDropDownFieldControl.AutoSize = True
        Me.pnlDropDownFieldControl.Controls.Add(Me.pnlDropDownTextField)
        Me.pnlDropDownFieldControl.Controls.Add(Me.pnlComboBox)
        Me.pnlDropDownFieldControl.Controls.Add(Me.pnlLabel)
        Me.pnlDropDownFieldControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlDropDownFieldControl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.pnlDropDownFieldControl.MinimumSize = New System.Drawing.Size(0, 27)
        Me.pnlDropDownFieldControl.Name = "pnlDropDownFieldControl"
        Me.pnlDropDownFieldControl.Size = New System.Drawing.Size(297, 28)
        Me.pnlDropDownFieldControl.TabIndex = 6
        '
        'pnlDropDownTextField
        '
        Me.pnlDropDownTextField.AutoSize = True
        Me.pnlDropDownTextField.BackColor = System.Drawing.Color.Transparent
        Me.pnlDropDownTextField.Controls.Add(Me.DropDownTextField)
        Me.pnlDropDownTextField.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDropDownTextField.Location = New System.Drawing.Point(254, 0)
        Me.pnlDropDownTextField.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.pnlDropDownTextField.MinimumSize = New System.Drawing.Size(37, 22)
        Me.pnlDropDownTextField.Name = "pnlDropDownTextField"
        Me.pnlDropDownTextField.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.pnlDropDownTextField.Size = New System.Drawing.Size(37, 28)
        Me.pnlDropDownTextField.TabIndex = 6
        Me.pnlDropDownTextField.Visible = False
        '
        'DropDownTextField
        '
        Me.DropDownTextField.Dock = System.Windows.Forms.DockStyle.Left
        Me.DropDownTextField.Location = New System.Drawing.Point(7, 2)
        Me.DropDownTextField.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.DropDownTextField.MaximumSize = New System.Drawing.Size(200, 4)
        Me.DropDownTextField.MinimumSize = New System.Drawing.Size(30, 21)
        Me.DropDownTextField.Name = "DropDownTextField"
        Me.DropDownTextField.Size = New System.Drawing.Size(30, 20)
        Me.DropDownTextField.TabIndex = 2
        '
        'DropDownFieldControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.pnlDropDownFieldControl)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Name = "DropDownFieldControl"
        Me.Size = New System.Drawing.Size(299, 28)
        Me.pnlLabel.ResumeLayout(False)
        Me.pnlLabel.PerformLayout()
        Me.pnlComboBox.ResumeLayout(False)
        Me.pnlDropDownFieldControl.ResumeLayout(False)
        Me.pnlDropDownFieldControl.PerformLayout()
        Me.pnlDropDownTextField.ResumeLayout(False)
        Me.pnlDropDownTextField.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    Friend WithEvents pnlLabel As System.Windows.Forms.Panel
    Friend WithEvents pnlComboBox As System.Windows.Forms.Panel
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents pnlDropDownFieldControl As System.Windows.Forms.Panel
    Public WithEvents ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents pnlDropDownTextField As System.Windows.Forms.Panel
    Friend WithEvents DropDownTextField As System.Windows.Forms.TextBox
End Class
