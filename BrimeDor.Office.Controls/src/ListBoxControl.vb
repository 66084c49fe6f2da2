' Shows a clickable header label above a list box. Clicking the header collapses the control to
' the header's size or expands it again. _isItemsCollapsed and the list's visibility work
' together: a size change is remembered as the expanded size only while the list is visible, and
' Expand restores that size or the parent ListBoxCollection's MaxControlSize. Items may be
' KeyValuePair objects, which display their Key while double-click and drag events report their
' Value. The header border is drawn with a shared pen that is rebuilt whenever its color or width
' changes.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Drawing

Public Class ListBoxControl


    <Description("Header Label")> _
    <Global.System.ComponentModel.TypeConverterAttribute(GetType(Label))> _
    Public Property Header() As System.Windows.Forms.Label
        Get
            Return HeaderLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            HeaderLabel = value
        End Set
    End Property

    <Description("Listbox Items")> _
    <Global.System.ComponentModel.TypeConverterAttribute(GetType(ListBox))> _
    Public Property Items() As System.Windows.Forms.ListBox
        Get
            Return ItemsList
        End Get
        Set(ByVal value As System.Windows.Forms.ListBox)
            ItemsList = value
        End Set
    End Property

    Public Shadows Event ItemDoubleClicked(ByVal value As String)
    Public Shadows Event DragDropComplete(ByVal text As String, ByRef result As System.Windows.Forms.DragDropEffects)
    Public Shadows Event ListBoxExpanded(ByVal name As String)
    Public Shadows Event ListBoxCollapsed(ByVal name As String)

    ''' <summary>
    ''' The list displays Key through ToString, while ItemDoubleClicked and DragDropComplete pass
    ''' Value instead.
    ''' </summary>
    Public Class KeyValuePair

        Public Property Key As String

        Public Property Value As String

        Public Sub New(key As String, value As String)
            Me.Key = key
            Me.Value = value
        End Sub

        Overrides Function ToString() As String
            Return _Key
        End Function
    End Class

    ''' <summary>
    ''' Expand restores this size when the parent is not a ListBoxCollection; SizeChanged updates it
    ''' only while the list is visible.
    ''' </summary>
    Dim _expandedSize As Size

    Dim _isItemsCollapsed As Boolean = False
    ''' <summary>
    ''' True only when the last press inside the list landed on an item; MouseMove needs it before
    ''' starting a drag.
    ''' </summary>
    Dim _isMouseDown As Boolean = False

    <Description("Flag to toggle the header's border")> _
    Public Property HeaderShowBorder( ) As Boolean = True

    <Description("The border color of the header")> _
    Public Property HeaderBorderColor() As System.Drawing.Color
        Get
            Return _headerBorderColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _headerBorderColor = value
            ' HeaderLabel_Paint draws with this one pen, so the old pen is disposed and replaced
            ' on each change; the disposal handler releases the last one.
            _headerBorderPen.Dispose()
            _headerBorderPen = New Pen(_headerBorderColor, _headerBorderWidth)
        End Set
    End Property

    <Description("The width of the border of the header")> _
    Public Property HeaderBorderWidth() As Single
        Get
            Return _headerBorderWidth
        End Get
        Set(ByVal value As Single)
            ' Widths below 1 are ignored, so setting 0.5 keeps the previous width and pen.
            If value < 1 Then
                Return
            End If
            _headerBorderWidth = value
            _headerBorderPen.Dispose()
            _headerBorderPen = New Pen(_headerBorderColor, _headerBorderWidth)
        End Set
    End Property

    Private _headerBorderPen As New Pen(Color.White, 1)
    Private _headerBorderColor As Color = Color.White
    Private _headerBorderWidth As Single = 1

    Private Sub ListBoxControl_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        _headerBorderPen.Dispose()
    End Sub

    <Description("Collapses the control to only show the Header")> _
    Public Sub Collapse()
        If _isItemsCollapsed Then
            Return
        End If
        ' Hiding the list before resizing makes ListBoxControl_SizeChanged return early, so the
        ' header-only size never overwrites _expandedSize.
        ItemsList.Visible = False
        Me.Size = HeaderLabel.Size
        _isItemsCollapsed = True
        RaiseEvent ListBoxCollapsed(Me.Name)
    End Sub

    <Description("Expands the control to show the Header and the Items")> _
    Public Sub Expand()
        If Not _isItemsCollapsed Then
            Return
        End If
        If TypeOf Me.Parent Is ListBoxCollection Then
            Me.Size = DirectCast(Me.Parent, ListBoxCollection).MaxControlSize
        Else
            Me.Size = _expandedSize
        End If
        ItemsList.Visible = True
        ' The list was still hidden when Me.Size changed, so SizeChanged skipped it; it is sized
        ' here to fill the space under the header, e.g. a 200x150 control with a 20-high header
        ' gives a 200x130 list.
        ItemsList.Size = New Size(Me.Size.Width, Me.Size.Height - HeaderLabel.Size.Height)
        Refresh()
        _isItemsCollapsed = False
        RaiseEvent ListBoxExpanded(Me.Name )
    End Sub

    Private Sub ListBoxWithHeader_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HeaderLabel.BackColor = Color.FromArgb(186, 211, 245)
    End Sub


    Private Sub ListBoxControl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If Not ItemsList.Visible Then
            Return
        End If
        _expandedSize = Me.Size
        ItemsList.Size = New Size(Me.Size.Width, Me.Size.Height - HeaderLabel.Size.Height)
    End Sub

    Private Sub ItemsList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ItemsList.MouseDown
        ' IndexFromPoint returns -1 for a point below the last item, so presses on empty space
        ' never arm a drag.
        _isMouseDown = ItemsList.IndexFromPoint(e.X, e.Y) > -1
    End Sub

    Private Sub ItemsList_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ItemsList.MouseMove
        If Me._isMouseDown AndAlso (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            Try
                ' DoDragDrop blocks until the drop ends, and its resulting effect becomes the
                ' event's second argument; the drag carries only a single space, while listeners
                ' get the item's Value or the item itself.
                If TypeOf ItemsList.Items(ItemsList.SelectedIndex) Is KeyValuePair Then
                    RaiseEvent DragDropComplete((DirectCast(ItemsList.Items(ItemsList.SelectedIndex), KeyValuePair)).Value, ItemsList.DoDragDrop(" ", DragDropEffects.Move))
                Else
                    RaiseEvent DragDropComplete(ItemsList.Items(ItemsList.SelectedIndex), ItemsList.DoDragDrop(" ", DragDropEffects.Move))
                End If
            Catch ex As Exception
                ' Any exception, e.g. indexing Items with SelectedIndex -1 when nothing is
                ' selected, clears the flag so further moves do nothing until the next press on an
                ' item.
                _isMouseDown = False
            End Try
        End If
    End Sub

    Private Sub ItemsList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ItemsList.MouseUp
        _isMouseDown = False
    End Sub

    Private Sub HeaderLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HeaderLabel.Click
        If _isItemsCollapsed Then
            Expand()
        Else
            Collapse()
        End If
    End Sub

    Private Sub ItemsList_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ItemsList.MouseDoubleClick
        Dim index As Integer = ItemsList.IndexFromPoint(e.X, e.Y)
        If (index = -1) Then
            Return
        End If
        If (TypeOf ItemsList.Items(index) Is KeyValuePair) Then
            RaiseEvent ItemDoubleClicked(DirectCast(ItemsList.Items(index), KeyValuePair).Value)
        Else
            RaiseEvent ItemDoubleClicked(ItemsList.Items(index))
        End If
    End Sub

    Private Sub HeaderLabel_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles HeaderLabel.Paint
        If _headerShowBorder Then
            ' Width and height are reduced by 1 so the right and bottom edges fall inside the
            ' label.
            e.Graphics.DrawRectangle(_headerBorderPen, New Rectangle(0, 0, HeaderLabel.Width - 1, HeaderLabel.Height - 1))
        End If
    End Sub

    Public Sub New()
        Me.New("", Nothing)
    End Sub

    Public Sub New(ByVal header As String, Optional items As KeyValuePair() = Nothing)
        InitializeComponent()
        ' The header text also becomes Name, which ListBoxExpanded and ListBoxCollapsed report.
        Me.Name = header
        _isItemsCollapsed = False
        ' The list is fitted under the header only when items are given; the size at this point
        ' becomes the first expanded size.
        If items IsNot Nothing AndAlso items.Length > 0 Then
            ItemsList.Size = New Size(Me.Size.Width, Me.Size.Height - HeaderLabel.Size.Height)
        End If
        _expandedSize = Me.Size
        HeaderLabel.Text = header
        If items IsNot Nothing Then
            For Each item As KeyValuePair In items
                ItemsList.Items.Add(item)
            Next
        End If
    End Sub
End Class
