Partial Class AttachmentControl
    Inherits System.Windows.Forms.UserControl

    Private WithEvents _attachment As DataGridView
    Private WithEvents _addNew As Button
    Private WithEvents _delete As Button
    Private _tooltip As ToolTip
    Private _buttons As Panel
    Private _totalSize As Label
    Private _currentSize As Label

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Name = "AttachmentControl"

        Me.ResumeLayout(False)
    End Sub

End Class
