''' <summary>
''' Holds ListBoxControls one under the other. One list is open at a time: opening one collapses
''' the others, and the open one takes MaxControlSize, the room the other headers leave.
''' </summary>
Public Class ListBoxCollection
    Inherits FlowLayoutPanel

    Public Sub New()
        FlowDirection = FlowDirection.TopDown
        WrapContents = False
        AutoScroll = True
    End Sub

    ''' <summary>The size of an open list: the full width, and the height left under the other lists' headers.</summary>
    Public ReadOnly Property MaxControlSize As Size
        Get
            Dim lists = Controls.OfType(Of ListBoxControl)().ToList()
            Dim headers As Integer = lists.Skip(1).Sum(Function(l) l.Header.Height + l.Margin.Vertical)
            Return New Size(ClientSize.Width - Padding.Horizontal - 6, Math.Max(0, ClientSize.Height - Padding.Vertical - headers - 6))
        End Get
    End Property

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        Dim list As ListBoxControl = TryCast(e.Control, ListBoxControl)
        If list IsNot Nothing Then AddHandler list.ListBoxExpanded, AddressOf ListExpanded
    End Sub

    Private Sub ListExpanded(ByVal name As String)
        For Each list As ListBoxControl In Controls.OfType(Of ListBoxControl)()
            If list.Name <> name Then list.Collapse()
        Next
    End Sub

End Class
