' Puts a TagControlList in a panel beside a caption label and keeps an optional value for each tag
' in a dictionary keyed by trimmed tag name. Add, remove and clear calls go to the inner list and
' then to ResizeControl, which changes the panel height one line at a time so the tags fit without
' a vertical scrollbar, up to MaximumNumberOfLines. Removal events from the inner list are raised
' again from this control, and the tag's value is dropped before TagRemoved goes out. The caption
' properties implement ICaptionedControl by passing through to the caption label.
Imports System.ComponentModel
Imports BrimeDor.Office.Controls.Interfaces
Imports System.Drawing

Public Class TagManagerControl
    Implements ICaptionedControl

#Region " Event for tags "

#Region " Tag Removing "
    Public Event TagRemoving(ByVal tagName As String, ByVal e As CancelEventArgs)
#End Region

#Region " Tag Removed "
    Public Event TagRemoved(ByVal tagName As String)
#End Region

#End Region

#Region " Constructors "
    Public Sub New()
        ' By default remove labels are shown and tags are not underlined.
        Me.New(True, False)
    End Sub

    ''' <summary>
    ''' Runs after InitializeComponent, so these fonts and colors replace any set in the designer:
    ''' 7-point Verdana for tags, bold and red for the text remove label.
    ''' </summary>
    Public Sub New(ByVal showTagsWithRemoveButton As Boolean, ByVal showTagsWithUnderline As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ShowTagsWithRemoveButton = showTagsWithRemoveButton
        Me.ShowTagsWithUnderline = showTagsWithUnderline
        ' Created after the Show setters run; those setters only touch the inner list.
        _tagValueList = New Dictionary(Of String, String)

        ' Set default appearance
        Me.TagList.TextFont = New Font("Verdana", 7, FontStyle.Regular)
        Me.TagList.TextForeColor = Me.ForeColor

        Me.TagList.RemoveButtonFont = New Font("Verdana", 7, FontStyle.Bold)
        Me.TagList.RemoveButtonForeColor = Color.Red

    End Sub
#End Region

#Region " Members "
    ''' <summary>
    ''' Holds only tags added with a value; keys are trimmed and compared case-sensitively.
    ''' </summary>
    Private _tagValueList As Dictionary(Of String, String)
    ''' <summary>
    ''' Upper limit for growing the panel; with the default 1 it is not grown beyond one line.
    ''' </summary>
    Private _maximumNumberOfLines As Integer = 1
    Private _caption As String = "Label"
    Private _showCaption As Boolean = True

#End Region

#Region " Tag List Properties "

#Region " Tag List Width "
    ''' <summary>
    ''' The panel is kept 17 pixels wider than the list. The tags are not laid out again here, so
    ''' the new width shows on the next add or remove.
    ''' </summary>
    Public Property TagListWidth() As Integer
        Get
            Return TagList.Width
        End Get
        Set(ByVal value As Integer)
            TagList.Width = value
            pnlTagList.Width = TagList.Width + 17
        End Set
    End Property
#End Region

#Region " Text Font "
    ''' <summary>
    ''' Takes effect on the next add, remove or clear, when the inner list rebuilds its labels.
    ''' </summary>
    Public Property TagListTextFont() As Font
        Get
            Return TagList.TextFont
        End Get
        Set(ByVal value As Font)
            TagList.TextFont = value
        End Set
    End Property
#End Region

#Region " Text Color "
    Public Property TagListTextColor() As Color
        Get
            Return TagList.TextForeColor
        End Get
        Set(ByVal value As Color)
            TagList.TextForeColor = value
        End Set
    End Property
#End Region

#Region " Show tags with remove button "
    Public Property ShowTagsWithRemoveButton() As Boolean
        Get
            Return TagList.ShowRemoveButton
        End Get
        Set(ByVal value As Boolean)
            TagList.ShowRemoveButton = value
        End Set
    End Property
#End Region

#Region " Show remove button as image"
    Public Property ShowRemoveButtonAsImage() As Boolean
        Get
            Return TagList.ShowRemoveButtonAsImage
        End Get
        Set(ByVal value As Boolean)
            TagList.ShowRemoveButtonAsImage = value
        End Set
    End Property
#End Region

#Region " Show tags with underline "
    Public Property ShowTagsWithUnderline() As Boolean
        Get
            Return TagList.ShowUnderline
        End Get
        Set(ByVal value As Boolean)
            TagList.ShowUnderline = value
        End Set
    End Property
#End Region

#Region " Show tags with separator "
    Public Property ShowTagsWithSeparator() As Boolean
        Get
            Return TagList.ShowSeparator
        End Get
        Set(ByVal value As Boolean)
            TagList.ShowSeparator = value
        End Set
    End Property
#End Region

#Region " Show cursor (hand) "
    Public Property ShowTagsWithHandCursor() As Boolean
        Get
            Return TagList.ShowHandCursor
        End Get
        Set(ByVal value As Boolean)
            TagList.ShowHandCursor = value
        End Set
    End Property
#End Region

#Region " Get the number of lines in use "
    Public ReadOnly Property TagListNumberOfLines() As Short
        Get
            Return TagList.NumberOfLines
        End Get
    End Property
#End Region

#Region " Format the number of shown lines "
    ''' <summary>
    ''' Resizes at once, so a new limit shows without waiting for a tag change.
    ''' </summary>
    Public Property MaximumNumberOfLines() As Integer
        Get
            Return _maximumNumberOfLines
        End Get
        Set(ByVal value As Integer)
            _maximumNumberOfLines = value
            Me.ResizeControl()
        End Set
    End Property
#End Region

#Region " Get or Set to allow tag removal "
    ''' <summary>
    ''' Get or Set to allow tag removal
    ''' </summary>
    Public Property AllowTagRemoval() As Boolean
        Get
            Return TagList.AllowTagRemoval
        End Get
        Set(ByVal value As Boolean)
            TagList.AllowTagRemoval = value
        End Set
    End Property
#End Region

#Region " Parent Panel "

    Public Property ParentPanel() As Panel
        Get
            Return TagList.ParentPanel
        End Get
        Set(ByVal value As Panel)
            TagList.ParentPanel = value
        End Set
    End Property

#End Region

#End Region

#Region " Public methods "

#Region " Add multiple tags "
    Public Sub AddTags(ByVal tags() As String)
        ' validation of input value
        If tags Is Nothing Then Exit Sub

        Me.TagList.AddTags(tags)
        ' Resizes after every call, even when no tag was new.
        Me.ResizeControl()
    End Sub
#End Region

#Region " Add a single tag "
    ''' <summary>
    ''' Trimming here matches the inner list, so the name added there is the same one.
    ''' </summary>
    Public Sub AddTag(ByVal tagName As String)

        ' validation of input value
        If tagName Is Nothing Then Exit Sub
        If String.IsNullOrEmpty(tagName.Trim) Then Exit Sub
        tagName = tagName.Trim()

        Me.TagList.AddTag(tagName)
        Me.ResizeControl()
    End Sub

#End Region

#Region " Store tag and value "
    ''' <summary>
    ''' Tags and values are paired by index, and only the first values.Length tags get a value;
    ''' values beyond the last tag are ignored. An existing value is kept, and a blank value is
    ''' stored as an empty string.
    ''' </summary>
    Public Sub AddTags(ByVal tags() As String, ByVal values() As String)

        ' validation of input value
        If tags Is Nothing Then Exit Sub
        If values Is Nothing Then Exit Sub

        ' All tags are added even when there are fewer values, so the extra tags get none.
        AddTags(tags)
        Dim strTagName As String = String.Empty
        Dim strTagValue As String = String.Empty

        For i As Integer = 0 To Math.Min(values.Length, tags.Length) - 1
            If String.IsNullOrEmpty(tags(i).Trim) Then Continue For
            strTagName = tags(i).Trim
            strTagValue = values(i).Trim

            ' The first value stored for a name is kept, even against a later value in the same
            ' call.
            If Not _tagValueList.ContainsKey(strTagName) Then
                _tagValueList.Add(strTagName, strTagValue)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A blank tag value rejects the whole call, so the tag is not added at all, unlike the
    ''' overload with arrays, which stores a blank value as an empty string.
    ''' </summary>
    Public Sub AddTag(ByVal tagName As String, ByVal tagValue As String)

        ' validation of input value
        If tagName Is Nothing Then Exit Sub
        If tagValue Is Nothing Then Exit Sub
        If String.IsNullOrEmpty(tagName.Trim) Then Exit Sub
        If String.IsNullOrEmpty(tagValue.Trim) Then Exit Sub
        tagName = tagName.Trim()
        tagValue = tagValue.Trim()

        ' The single-name overload adds the tag and resizes; the value is stored afterward.
        AddTag(tagName)

        If Not _tagValueList.ContainsKey(tagName) Then
            _tagValueList.Add(tagName, tagValue)
        End If
    End Sub
#End Region

#Region " Remove multiple tags "
    ''' <summary>
    ''' Returns the inner list's result and resizes even after a cancelled removal.
    ''' </summary>
    Public Function RemoveTags(ByVal tags() As String) As Boolean
        ' validation of input value
        If tags Is Nothing Then Return False

        Dim bRet As Boolean = Me.TagList.RemoveTags(tags)
        Me.ResizeControl()
        Return bRet
    End Function
#End Region

#Region " Remove a single tag "
    ''' <summary>
    ''' Null or empty gives False here, but a whitespace-only name passes on and the inner list
    ''' returns True for it.
    ''' </summary>
    Public Function RemoveTag(ByVal tagName As String) As Boolean
        ' validation of input value
        If String.IsNullOrEmpty(tagName) Then Return False

        Dim bRet As Boolean = Me.TagList.RemoveTag(tagName)
        Me.ResizeControl()
        Return bRet
    End Function
#End Region

#End Region

#Region " Events "

    ''' <summary>
    ''' Passes on the same args object, so a Cancel set by an outside handler stops the inner
    ''' removal.
    ''' </summary>
    Private Sub TagList_TagRemoving(ByVal tagName As String, ByVal e As CancelEventArgs) Handles TagList.TagRemoving
        RaiseEvent TagRemoving(tagName, e)
    End Sub

    ''' <summary>
    ''' Runs for every uncancelled removal, including clicks inside the list. The inner list raises
    ''' TagRemoved before it rebuilds its labels, so this resize sees the old layout; RemoveTag and
    ''' RemoveTags resize again once the call returns.
    ''' </summary>
    Private Sub InternalTagRemoved(ByVal tagName As String) Handles TagList.TagRemoved
        If _tagValueList.ContainsKey(tagName) Then
            _tagValueList.Remove(tagName)
        End If
        Me.ResizeControl()

        RaiseEvent TagRemoved(tagName)
    End Sub

#End Region

#Region " Public Methods "

#Region " Clear Tags "
    ''' <summary>
    ''' Clears the values directly, since the inner ClearTags raises no removal events.
    ''' </summary>
    Public Sub ClearTags()
        _tagValueList.Clear()
        TagList.ClearTags()
        Me.ResizeControl()
    End Sub
#End Region

#End Region

#Region " Public properties "

    ''' <summary>
    ''' Gets the list of tags - comma separated
    ''' </summary>
    ''' <remarks>
    ''' Empty string if the tags are not added
    ''' </remarks>
    Public ReadOnly Property GetTagsList() As String
        Get
            Return TagList.GetTagsList
        End Get
    End Property

    ''' <summary>
    ''' Gets the list of tagged-values - comma separated
    ''' </summary>
    ''' <remarks>
    ''' Empty string if the tags or values are not added
    ''' </remarks>
    Public ReadOnly Property GetTagsValueList() As String
        Get
            ' Values follow the order of the tags, and tags without a value are skipped. Example:
            ' tags "a,b,c" with values "1" for a, an empty value for b and none for c give "1,".
            Dim bld As New System.Text.StringBuilder
            Dim strTags() As String
            strTags = GetTagsList.Split(","c)
            For Each tagName As String In strTags
                ' Tags are already stored trimmed; this only keeps the lookup keys in line with
                ' the dictionary.
                tagName = tagName.Trim
                If _tagValueList.ContainsKey(tagName) Then
                    bld.Append(_tagValueList.Item(tagName))
                    bld.Append(",")
                End If
            Next
            If bld.Length > 0 Then bld.Remove(bld.Length - 1, 1)
            Return bld.ToString
        End Get
    End Property

#End Region

#Region " Resize and Position Changes "
    ''' <summary>
    ''' One line is the label height plus 3, or, before any label has been measured, the height of
    ''' "test" in the tag font plus 2. With a scrollbar showing, the panel grows a line at a time
    ''' until the scrollbar is gone or MaximumNumberOfLines is reached. Without one, it shrinks a
    ''' line at a time and goes back to the last height once a scrollbar appears.
    ''' </summary>
    Private Sub ResizeControl()
        Try
            Me.SuspendLayout()
            Dim intLineHeight As Integer
            If TagList.LabelHeight = 0 Then
                Dim myGraphics As Graphics = Me.CreateGraphics()
                intLineHeight = myGraphics.MeasureString("test", Me.TagListTextFont).Height + 2
            Else
                intLineHeight = TagList.LabelHeight + 3
            End If

            Dim intLineNumber As Integer
            If pnlTagList.VerticalScroll.Visible Then
                ' Integer division rounds down, e.g. a 40-pixel panel with 17-pixel lines counts
                ' as 2 lines.
                intLineNumber = pnlTagList.Height \ intLineHeight
                Do While pnlTagList.VerticalScroll.Visible AndAlso intLineNumber < _maximumNumberOfLines
                    intLineNumber += 1
                    pnlTagList.Height = intLineNumber * intLineHeight
                Loop
            Else
                intLineNumber = pnlTagList.Height \ intLineHeight
                ' A one-line panel is not shrunk; leaving here still runs the Finally that resumes
                ' layout.
                If intLineNumber = 1 Then Exit Sub
                Dim intPreviousSize As Integer = pnlTagList.Height
                Do While intLineNumber > 1
                    intLineNumber = intLineNumber - 1
                    pnlTagList.Height = intLineNumber * intLineHeight
                    If pnlTagList.VerticalScroll.Visible Then
                        ' This height brought the scrollbar back, so the last height that showed
                        ' none is restored.
                        pnlTagList.Height = intPreviousSize
                        Exit Sub
                    Else
                        intPreviousSize = pnlTagList.Height
                    End If
                Loop
            End If
        Catch ex As Exception
            Throw ex
        Finally
            Me.ResumeLayout()
        End Try
    End Sub
#End Region

#Region " Caption "

    <Description("The caption associated with the control"), _
   Category("Appearance"), _
   DefaultValue("Label")> _
    Public Property Caption() As String Implements ICaptionedControl.Caption
        Get
            Return _caption
        End Get
        Set(ByVal value As String)
            _caption = value
            ' The label shows the new caption at once.
            Label.Text = _caption
        End Set
    End Property

    <DefaultValue("True"), _
   Category("Appearance"), _
   Description("Show or hide the caption")> _
    Public Property ShowCaption() As Boolean Implements ICaptionedControl.ShowCaption
        Get
            Return _showCaption
        End Get
        Set(ByVal value As Boolean)
            _showCaption = value
            ' Hiding the caption does not move or resize the tag panel.
            Label.Visible = _showCaption
        End Set
    End Property

    <Category("Appearance"), _
    DefaultValue("Microsoft Sans Serif, 8.25pt"), _
    Description("The font used to display caption")> _
    Public Property CaptionFont() As Font Implements ICaptionedControl.CaptionFont
        Get
            Return Label.Font
        End Get
        Set(ByVal value As Font)
            Label.Font = value
        End Set
    End Property

    <DefaultValue(GetType(SystemColors), "ControlText"), _
    Category("Appearance"), _
    Description("The foreground color, which is used to display caption")> _
    Public Property CaptionForeColor() As Color Implements ICaptionedControl.CaptionForeColor
        Get
            Return Label.ForeColor
        End Get
        Set(ByVal value As Color)
            Label.ForeColor = value
        End Set
    End Property

    <Category("Appearance"), _
    Description("Determines the position of the caption in the label"), _
    DefaultValue(GetType(ContentAlignment), "MiddleLeft")> _
    Public Property CaptionAlign() As ContentAlignment Implements ICaptionedControl.CaptionAlign
        Get
            Return Label.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            Label.TextAlign = value
        End Set
    End Property

#End Region

End Class
