Imports System.Collections

''' <summary>
''' Provides support to load items and images in a list box control.
''' </summary>
Public Class ListBoxImageKeyValue
    Inherits ListBox

    ''' <summary>
    ''' Initializes a new instance of the ListBoxImageKeyValue class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        ' OwnerDrawVariable makes the control raise MeasureItem for each item and DrawItem for
        ' painting, so the overrides below decide each row's height and content.
        MyBase.DrawMode = DrawMode.OwnerDrawVariable
    End Sub

#Region " Private Variables "

    ''' <summary>
    ''' Keys, values, texts and Items share one index. Every add, insert and remove changes all
    ''' four at the same position.
    ''' </summary>
    Private _Keys As New ArrayList
    Private _Values As New ArrayList
    Private _DisplayText As New ArrayList
    ''' <summary>
    ''' Drawing and measuring read ImageSize from this list, so it must be set before items are
    ''' added or shown.
    ''' </summary>
    Private _myImageList As ImageList

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Gets or sets the list of images.        
    ''' </summary>
    ''' <value>Represents the image list.</value>
    ''' <returns>The image list.</returns>
    ''' <remarks>By default the value is nothing.</remarks>
    Public Property ImageList() As ImageList
        Get
            Return _myImageList
        End Get
        Set(ByVal value As ImageList)
            _myImageList = value
        End Set
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Insert new item
    ''' </summary>
    ''' <param name="item">New item.</param>
    ''' <remarks></remarks>
    Public Sub AddItem(ByVal item As ListBoxImageKeyValueItem)

        ' Keys may repeat. ContainsItem, RemoveItem and the default property then act only on
        ' the first match.
        Me._Keys.Add(item.Key)
        Me._Values.Add(item.Value)
        Me._DisplayText.Add(item.Text)

        Me.Items.Add(item)

    End Sub


    ''' <summary>
    ''' Insert a new item, at a specified position.
    ''' </summary>
    ''' <param name="index">The zero-based index at which item should be inserted.</param>
    ''' <param name="item">The ListBoxImageKeyValueItem to insert.</param>
    ''' <remarks></remarks>
    Public Sub InsertItem(ByVal index As Integer, ByVal item As ListBoxImageKeyValueItem)

        ' index must be from 0 to Count. If it is outside that range, the first Insert throws
        ' before any list changes.
        Me._Keys.Insert(index, item.Key)
        Me._Values.Insert(index, item.Value)
        Me._DisplayText.Insert(index, item.Text)

        Me.Items.Insert(index, item)

    End Sub

    ''' <summary>
    ''' Removes an item.
    ''' </summary>
    ''' <param name="item">The item to remove.</param>
    ''' <remarks></remarks>
    Public Sub RemoveItem(ByVal item As ListBoxImageKeyValueItem)

        ' Items are matched by key, not by reference. Any item with the same key removes the
        ' first stored entry with that key.
        If Me._Keys.Contains(item.Key) Then

            Dim intIndex As Integer = Me._Keys.IndexOf(item.Key)

            Me._Keys.RemoveAt(intIndex)
            Me._Values.RemoveAt(intIndex)
            Me._DisplayText.RemoveAt(intIndex)

            ' Removal is by index rather than Remove(item) because the item passed in may be a
            ' different object with the same key.
            Me.Items.RemoveAt(intIndex)

        End If

    End Sub


    ''' <summary>
    ''' Removes an item,at the specified index position.
    ''' </summary>
    ''' <param name="index">The index position of the item to remove.</param>
    ''' <remarks></remarks>
    Public Sub RemoveItemAt(ByVal index As Integer)

        ' An out-of-range index throws from the first RemoveAt before any list changes.
        Me._Keys.RemoveAt(index)
        Me._Values.RemoveAt(index)
        Me._DisplayText.RemoveAt(index)

        Me.Items.RemoveAt(index)

    End Sub

    ''' <summary>
    ''' Check if this ListBoxImageKeyValue contains an item with specified key.
    ''' </summary>
    ''' <param name="itemKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ContainsItem(ByVal itemKey As String) As Boolean
        Return Me._Keys.Contains(itemKey)
    End Function

    ''' <summary>
    ''' Gets the value given a key.
    ''' </summary>
    ''' <param name="itemKey">The key for the value.</param>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal itemKey As String) As Object
        Get
            ' An unknown key returns Nothing rather than throwing.
            Try
                If Me._Keys.Contains(itemKey) Then
                    Return Me._Values.Item(Me._Keys.IndexOf(itemKey))
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Return Nothing

            End Try

        End Get
    End Property

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Raises the DrawItem event.
    ''' </summary>
    ''' <param name="e">A DrawItemEventArgs that contains the event data.</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' In the designer no custom painting happens and only the base event is raised.
        If Not Me.DesignMode Then
            ' Index is -1 when an empty list is painted, and then there is no row to draw.
            If e.Index < 0 Then
                Exit Sub
            End If

            e.DrawBackground()

            e.DrawFocusRectangle()

            Dim x As Integer = e.Bounds.Left
            Dim y As Integer = e.Bounds.Top
            ' Text is shifted right by the image width even on rows without an image, so all
            ' texts start in one column. For example, with 16x16 images the text starts 16 px
            ' from the row's left edge.
            Dim imageSize As Size = _myImageList.ImageSize

            ' Every entry in Items must be a ListBoxImageKeyValueItem. Anything else, such as
            ' a plain string added through Items.Add, makes this cast throw.
            Dim iText As ListBoxImageKeyValueItem = CType(Items(e.Index), ListBoxImageKeyValueItem)
            Dim text As String

            ' ImageIndex -1 marks a text-only row, which shows ToString instead.
            If Not iText Is Nothing AndAlso iText.ImageIndex <> -1 Then
                ImageList.Draw(e.Graphics, x, y, iText.ImageIndex)
                text = iText.Text
            Else
                text = Items(e.Index).ToString
            End If
            Using textBrush As New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(text, e.Font, textBrush, x + imageSize.Width, y)
            End Using
        End If

        MyBase.OnDrawItem(e)
    End Sub

    ''' <summary>
    ''' Raises the MeasureItem event.
    ''' </summary>
    ''' <param name="e">A MeasureItemEventArgs that contains the event data.</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnMeasureItem(ByVal e As System.Windows.Forms.MeasureItemEventArgs)

        If e.Index < 0 Then
            Exit Sub
        End If

        Dim fHeight As Single
        Dim imageSize As Size = _myImageList.ImageSize
        Dim iText As ListBoxImageKeyValueItem = CType(Items(e.Index), ListBoxImageKeyValueItem)
        ' A row with an image is the image height plus one pixel, for example 17 for 16x16
        ' images, whatever the font size.
        If Not iText Is Nothing AndAlso iText.ImageIndex <> -1 Then
            fHeight = imageSize.Height + 1
        Else
            Dim text As String = Items(e.Index).ToString
            ' The text is measured both wrapped to the control width and unwrapped. The larger
            ' height gets 10% added plus one pixel: 13 gives 13 * 1.1 + 1 = 15.3.
            Dim sf As SizeF = e.Graphics.MeasureString(text, Font, Width)
            fHeight = Math.Max(sf.Height, e.Graphics.MeasureString(text, Font).Height) * 1.1 + 1
        End If
        ' CInt rounds to the nearest integer, with halves going to the even number, so 15.3
        ' becomes 15.
        e.ItemHeight = CInt(fHeight)

        MyBase.OnMeasureItem(e)

    End Sub

#End Region

End Class

''' <summary>
''' Represents an item of list with images.
''' </summary>
Public Class ListBoxImageKeyValueItem

    ''' <summary>
    ''' Initializes a new instance of the ListBoxImageKeyValueItem.
    ''' </summary>
    ''' <param name="key">The key of the item.</param>
    ''' <param name="text">The text of the item.</param>
    ''' <param name="value">The value of the item.</param>
    ''' <param name="imageIndex">The index of the image.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal key As String, ByVal text As String, ByVal value As Object, ByVal imageIndex As Integer)
        ' An imageIndex of -1 makes the item draw as text only.
        Me._myKey = key
        Me._myText = text
        Me._myValue = value
        Me._myImageIndex = imageIndex
    End Sub

    Private _myKey As String
    Private _myText As String
    Private _myValue As Object
    Private _myImageIndex As Integer

    ''' <summary>
    ''' Gets or sets the text of the item.
    ''' </summary>
    ''' <value>The text to be displayed.</value>
    ''' <returns>The item's text.</returns>
    ''' <remarks></remarks>
    Public Property Text() As String
        Get
            Return _myText
        End Get
        Set(ByVal value As String)
            _myText = value
        End Set
    End Property

    ''' <summary>
    ''' Text-only rows, and any standard ListBox display, show this text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _myText
    End Function

    ''' <summary>
    ''' Gets or sets the key of the item.
    ''' </summary>
    ''' <value>The key of the item.</value>
    ''' <returns>The key of the item.</returns>
    ''' <remarks></remarks>
    Public Property Key() As String
        Get
            Return _myKey
        End Get
        Set(ByVal value As String)
            _myKey = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of the item.
    ''' </summary>
    ''' <value>The value of the item.</value>
    ''' <returns>The item's value.</returns>
    ''' <remarks></remarks>
    Public Property Value() As Object
        Get
            Return _myValue
        End Get
        Set(ByVal value As Object)
            _myValue = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Image list index value of the image displayed.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ImageIndex() As Integer
        Get
            Return _myImageIndex
        End Get
        Set(ByVal value As Integer)
            _myImageIndex = value
        End Set
    End Property

End Class
