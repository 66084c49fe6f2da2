' Shows a list of distinct, trimmed text tags as Label controls that wrap across rows, each
' optionally followed by a remove label and a comma separator. Every add, remove or clear goes
' through RefreshTags, which disposes all child labels and rebuilds them from the tag list,
' placing them left to right and starting a new row when the next tag would pass the control's
' width. Removal by method call or by clicking a label goes through InternalRemoveTag, which
' raises the cancellable TagRemoving before TagRemoved. Appearance setters only store values, so
' they show on the next rebuild. The measured label height and row count are kept for the owning
' control to size around.
Imports System.Drawing
Imports System.ComponentModel

Public Class TagControlList

#Region " Events "

#Region " Tag Removing "
    ''' <summary>
    ''' Raised before a tag is taken out; a handler that sets Cancel stops the removal and makes the
    ''' remove method return False.
    ''' </summary>
    Public Event TagRemoving(ByVal tagName As String, ByVal e As CancelEventArgs)

#End Region

#Region " Tag Removed "
    ''' <summary>
    ''' Raised after a TagRemoving that was not cancelled, and before the labels are rebuilt.
    ''' </summary>
    Public Event TagRemoved(ByVal tagName As String)

#End Region

#End Region

#Region " Members "
    ''' <summary>
    ''' Tag names in display order, trimmed and without duplicates; Contains uses ordinal,
    ''' case-sensitive string equality, so "Tag" and "tag" are two tags.
    ''' </summary>
    Private _tags As New List(Of String)
    Private _showRemoveButton As Boolean = True
    Private _showRemoveButtonAsImage As Boolean
    Private _showUnderline As Boolean = False
    Private _showSeparator As Boolean = True
    Private _showHandCursor As Boolean = True
    Private _textFont As Font
    Private _removeButtonFont As Font
    Private _textForeColor As Color
    Private _removeButtonForeColor As Color
    ''' <summary>
    ''' Height of the last tag label measured in RefreshTags; it stays 0 until a tag has been laid
    ''' out, and TagManagerControl checks for that 0.
    ''' </summary>
    Private _labelHeight As Integer
    Private _maximumNumberOfTags As Integer = 0
    Private _allowTagRemoval As Boolean = True
    ''' <summary>
    ''' Rows used by the last layout; each refresh resets it to 1, even when there are no tags.
    ''' </summary>
    Private _numberOfLines As Short
    ''' <summary>
    ''' Panel whose MinimumSize is raised to the laid-out height, but only while this control's
    ''' actual parent is a Panel.
    ''' </summary>
    Private _parentPanel As Panel

#End Region

#Region " Constructors "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _textFont = Me.Font
        ' Tag and remove labels start with the control's own font and color until the owner sets
        ' others.
        _textForeColor = Me.ForeColor
        _removeButtonFont = Me.Font
        _removeButtonForeColor = Me.ForeColor

    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' When False, no remove label is made and the tag label itself takes the click that removes
    ''' the tag.
    ''' </summary>
    Public Property ShowRemoveButton() As Boolean
        Get
            Return _showRemoveButton
        End Get
        Set(ByVal value As Boolean)
            _showRemoveButton = value
        End Set
    End Property

    ''' <summary>
    ''' Read only while ShowRemoveButton is True; the image form gets no text, font or color.
    ''' </summary>
    Public Property ShowRemoveButtonAsImage() As Boolean
        Get
            Return _showRemoveButtonAsImage
        End Get
        Set(ByVal value As Boolean)
            _showRemoveButtonAsImage = value
        End Set
    End Property

    Public Property ShowUnderline() As Boolean
        Get
            Return _showUnderline
        End Get
        Set(ByVal value As Boolean)
            _showUnderline = value
        End Set
    End Property

    Public Property ShowSeparator() As Boolean
        Get
            Return _showSeparator
        End Get
        Set(ByVal value As Boolean)
            _showSeparator = value
        End Set
    End Property

    Public Property ShowHandCursor() As Boolean
        Get
            Return _showHandCursor
        End Get
        Set(ByVal value As Boolean)
            _showHandCursor = value
        End Set
    End Property

    ''' <summary>
    ''' Joins the tags in display order with commas and no spaces, e.g. "a", "b" gives "a,b"; an
    ''' empty list gives an empty string.
    ''' </summary>
    Public ReadOnly Property GetTagsList() As String
        Get
            Dim bld As New System.Text.StringBuilder
            For Each strTag As String In _tags
                bld.Append(strTag)
                bld.Append(",")
            Next
            ' Drops the comma appended after the last tag.
            If bld.Length > 0 Then bld.Remove(bld.Length - 1, 1)
            Return bld.ToString
        End Get
    End Property

    Public Property TextFont() As Font
        Get
            Return _textFont
        End Get
        Set(ByVal value As Font)
            _textFont = value
        End Set
    End Property

    Public Property RemoveButtonFont() As Font
        Get
            Return _removeButtonFont
        End Get
        Set(ByVal value As Font)
            _removeButtonFont = value
        End Set
    End Property


    Public Property TextForeColor() As Color
        Get
            Return _textForeColor
        End Get
        Set(ByVal value As Color)
            _textForeColor = value
        End Set
    End Property

    Public Property RemoveButtonForeColor() As Color
        Get
            Return _removeButtonForeColor
        End Get
        Set(ByVal value As Color)
            _removeButtonForeColor = value
        End Set
    End Property

    Friend ReadOnly Property LabelHeight() As Integer
        Get
            Return _labelHeight
        End Get
    End Property

    Friend Property MaximumNumberOfTags() As Integer
        Get
            Return _maximumNumberOfTags
        End Get
        Set(ByVal value As Integer)
            _maximumNumberOfTags = value
        End Set
    End Property

    Public Property AllowTagRemoval() As Boolean
        Get
            Return _allowTagRemoval
        End Get
        Set(ByVal value As Boolean)
            _allowTagRemoval = value
        End Set
    End Property

    ''' <summary>
    ''' Set by RefreshTags, so it describes the layout from the most recent add, remove or clear.
    ''' </summary>
    Public ReadOnly Property NumberOfLines() As Short
        Get
            Return _numberOfLines
        End Get
    End Property

    Public Property ParentPanel() As Panel
        Get
            Return _parentPanel
        End Get
        Set(ByVal value As Panel)
            _parentPanel = value
        End Set
    End Property

#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Adds without redrawing and then rebuilds once; the rebuild happens even when every tag was
    ''' blank or already present.
    ''' </summary>
    Public Sub AddTags(ByVal tags() As String)
        If tags Is Nothing Then Exit Sub

        For Each strTag As String In tags
            InternalAddTag(strTag, False)
        Next

        RefreshTags()
    End Sub

    Public Sub AddTag(ByVal tagName As String)
        InternalAddTag(tagName)
    End Sub

    ''' <summary>
    ''' Null, empty and whitespace-only names are ignored, and names are trimmed before the
    ''' duplicate check, so " a " and "a" are one tag. A duplicate is skipped without a refresh.
    ''' </summary>
    Private Sub InternalAddTag(ByVal tagName As String, Optional ByVal refreshControl As Boolean = True)
        If tagName Is Nothing Then Exit Sub
        If String.IsNullOrEmpty(tagName.Trim) Then Exit Sub
        tagName = tagName.Trim()

        If Not _tags.Contains(tagName) Then
            _tags.Add(tagName)
            If refreshControl Then Me.RefreshTags()
        End If

    End Sub

    ''' <summary>
    ''' Removes in array order without redrawing. If a removal is cancelled it returns False at
    ''' once, so earlier tags stay removed and no rebuild runs; otherwise it rebuilds once and
    ''' returns True.
    ''' </summary>
    Public Function RemoveTags(ByVal tags() As String) As Boolean
        If tags Is Nothing Then Return False

        For Each strTag As String In tags
            If Not InternalRemoveTag(strTag, False) Then Return False
        Next

        RefreshTags()
        Return True
    End Function

    Public Function RemoveTag(ByVal tagName As String) As Boolean
        Return InternalRemoveTag(tagName)
    End Function

    ''' <summary>
    ''' Null, blank and unknown names count as success (True) and raise no events. After an
    ''' uncancelled TagRemoving, the tag leaves the list only when AllowTagRemoval is True, while
    ''' TagRemoved and the refresh follow either way.
    ''' </summary>
    Private Function InternalRemoveTag(ByVal tagName As String, Optional ByVal refreshControl As Boolean = True) As Boolean
        If tagName Is Nothing OrElse String.IsNullOrEmpty(tagName.Trim()) Then Return True
        tagName = tagName.Trim()

        If _tags.Contains(tagName) Then
            Dim args As New CancelEventArgs
            RaiseEvent TagRemoving(tagName, args)
            If args.Cancel Then
                Return False
            End If
            If _allowTagRemoval Then
                _tags.Remove(tagName)
            End If
            RaiseEvent TagRemoved(tagName)
            If refreshControl Then RefreshTags()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Raises neither removal event.
    ''' </summary>
    Public Sub ClearTags()
        _tags.Clear()
        RefreshTags()
    End Sub

#End Region

#Region " Change Position and Size of labels "
    ''' <summary>
    ''' j is the x of the next tag, y the top of the current row and g a 10-pixel margin used in the
    ''' wrap test. Example: with Width 200, j at 150 and a 45-pixel tag, 150 + 45 + 10 = 205 &gt;
    ''' 200, so y grows by the label height plus 3 and j returns to 0.
    ''' </summary>
    Private Sub RefreshTags()
        Try
            ' One layout pass after all labels are added; the Finally resumes it, including after
            ' the early Exit Sub.
            SuspendLayout()

            Dim c As Integer
            Dim j As Integer = 0
            Dim y As Integer = 0
            Dim g As Integer = 10
            ' Graphics of this control, used only to measure text.
            Dim myGraphics As Graphics = Me.CreateGraphics()
            Dim intIndexLastTag As Integer = _tags.Count - 1

            _numberOfLines = 1
            ' Takes the control out of docking so the Height set at the end is kept and not set by
            ' the parent's docking.
            Dock = DockStyle.None
            ' The labels of the last refresh are disposed, which also takes them out of Controls.
            For Each oldLabel As Control In Controls.Cast(Of Control)().ToList()
                ' Disposes from a copied list, because each Dispose removes the label from
                ' Controls while it is being walked.
                oldLabel.Dispose()
            Next

            If intIndexLastTag = -1 Then
                ' With no tags the height comes from the last measured label height, or 3 pixels
                ' if no tag was ever measured, and the parent panel's minimum size is left as it
                ' was.
                Height = y + _labelHeight + 3
                Exit Sub
            End If
            Dim myNewDeleteButton As Label = Nothing
            Dim myNewTagNameButton As Label = Nothing
            Dim myNewLabelSeparator As Label = Nothing
            For c = 0 To intIndexLastTag
                myNewTagNameButton = New Label()
                myNewTagNameButton.Text = _tags(c)
                myNewTagNameButton.Name = _tags(c)
                ' Tag holds the tag name, which DeleteButton_Click reads to know which tag to
                ' remove.
                myNewTagNameButton.Tag = _tags(c)
                myNewTagNameButton.Font = _textFont
                myNewTagNameButton.ForeColor = _textForeColor
                ' Keeps an "&" in a tag visible, not treated as an access key.
                myNewTagNameButton.UseMnemonic = False

                If ShowRemoveButton Then
                    If ShowRemoveButtonAsImage Then
                        myNewDeleteButton = New Label()
                        myNewDeleteButton.Image = My.Resources.ResourceShare.DeleteSmall
                        myNewDeleteButton.Name = _tags(c) & "_delete"
                        myNewDeleteButton.Tag = _tags(c)
                    Else
                        myNewDeleteButton = New Label()
                        myNewDeleteButton.Text = "(x)"
                        myNewDeleteButton.Name = _tags(c) & "_delete"
                        myNewDeleteButton.Tag = _tags(c)
                        myNewDeleteButton.Font = _removeButtonFont
                        myNewDeleteButton.ForeColor = _removeButtonForeColor
                    End If
                    AddHandler myNewDeleteButton.Click, AddressOf DeleteButton_Click
                    AddHandler myNewDeleteButton.MouseHover, AddressOf DeleteButton_MouseHover
                    AddHandler myNewDeleteButton.MouseLeave, AddressOf DeleteButton_MouseLeave
                Else
                    ' With no remove label, the tag label itself gets the click and hover
                    ' handlers.
                    AddHandler myNewTagNameButton.Click, AddressOf DeleteButton_Click
                    AddHandler myNewTagNameButton.MouseHover, AddressOf DeleteButton_MouseHover
                    AddHandler myNewTagNameButton.MouseLeave, AddressOf DeleteButton_MouseLeave
                End If

                If ShowSeparator Then
                    ' The last tag gets no separator.
                    If c <> intIndexLastTag Then
                        myNewLabelSeparator = New Label()
                        myNewLabelSeparator.Text = ","
                        myNewLabelSeparator.Name = _tags(c) & "_separator"
                        myNewLabelSeparator.Font = _textFont
                    Else
                        myNewLabelSeparator = Nothing
                    End If
                Else
                    myNewLabelSeparator = Nothing
                End If

                With myNewTagNameButton

                    ' The new Font takes Underline as its whole style, replacing any other style
                    ' of the text font.
                    If ShowUnderline Then .Font = New Font(CType(.Font, Font), FontStyle.Underline)

                    ' Text size plus 2 pixels of padding; the Single from MeasureString is rounded
                    ' to an Integer on assignment.
                    .Width = myGraphics.MeasureString(.Text, .Font).Width + 2
                    .Height = myGraphics.MeasureString(.Text, .Font).Height + 2
                    ' The label height ends up as that of the last tag, which is the same for
                    ' every tag sharing one font.
                    _labelHeight = .Height

                    If ShowRemoveButton Then
                        If ShowRemoveButtonAsImage Then
                            ' The image remove label is sized from the Delete image resource.
                            myNewDeleteButton.Height = My.Resources.ResourceShare.Delete.Height
                            myNewDeleteButton.Width = My.Resources.ResourceShare.Delete.Width
                        Else
                            myNewDeleteButton.Height = .Height
                            myNewDeleteButton.Width = myGraphics.MeasureString(myNewDeleteButton.Text, myNewDeleteButton.Font).Width + 1
                        End If
                    End If

                    If ShowSeparator AndAlso myNewLabelSeparator IsNot Nothing Then
                        myNewLabelSeparator.Height = .Height
                        myNewLabelSeparator.Width = myGraphics.MeasureString(myNewLabelSeparator.Text, myNewLabelSeparator.Font).Width + 1
                    End If

                    ' The test counts only the tag text and g; the remove label and separator
                    ' follow on the same row whatever their width.
                    If (j + .Width + g) > Me.Width Then
                        y += .Height + 3
                        j = 0
                        _numberOfLines += 1
                    End If

                    .Left = j
                    .Top = y

                    Dim newX As Integer = .Left + .Width

                    If ShowRemoveButton Then
                        myNewDeleteButton.Left = newX
                        If ShowRemoveButtonAsImage Then
                            ' The image form sits 2 pixels higher than the text row.
                            myNewDeleteButton.Top = y - 2
                        Else
                            myNewDeleteButton.Top = y
                        End If
                        newX = myNewDeleteButton.Left + myNewDeleteButton.Width
                    End If

                    If ShowSeparator AndAlso myNewLabelSeparator IsNot Nothing Then
                        myNewLabelSeparator.Left = newX
                        myNewLabelSeparator.Top = y
                    End If

                    If ShowRemoveButton Then
                        ' The next tag starts 10 pixels after the remove label or tag text, and
                        ' the separator placed at newX sits in that gap.
                        j = myNewDeleteButton.Left + myNewDeleteButton.Width + 10
                    Else
                        j = .Left + .Width + 10
                    End If

                    Controls.Add(myNewTagNameButton)
                    If ShowRemoveButton AndAlso myNewDeleteButton IsNot Nothing Then Controls.Add(myNewDeleteButton)
                    If ShowSeparator AndAlso myNewLabelSeparator IsNot Nothing Then Controls.Add(myNewLabelSeparator)

                End With

            Next

            ' increase minimum height for panel control if needed
            If _parentPanel IsNot Nothing AndAlso Parent IsNot Nothing AndAlso TypeOf Parent Is Panel Then
                ' Width 0 sets no minimum width; only the height follows the tag rows.
                _parentPanel.MinimumSize = New Size(0, y + _labelHeight + 3)
            End If

            ' Example: label height 14 and one wrap gives y = 17, so Height = 17 + 14 + 3 = 34.
            Height = y + _labelHeight + 3
        Catch ex As Exception
            ' The error still goes to the caller, after the Finally has resumed layout.
            Throw ex
        Finally
            ResumeLayout()
        End Try
    End Sub

#End Region

#Region " Delete Button Events "

    ''' <summary>
    ''' Handles clicks on a remove label, or on a tag label when ShowRemoveButton is False.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is Label Then
            Dim myLabel As Label = DirectCast(sender, Label)
            ' RemoveTag raises TagRemoving and TagRemoved once, with the tag name.
            RemoveTag(CType(myLabel.Tag, String))
            myLabel = Nothing
        End If
    End Sub

    Private Sub DeleteButton_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is Label Then
            Dim myLabel As Label = DirectCast(sender, Label)
            ' Only the image form of the remove button changes its image.
            If myLabel.Image IsNot Nothing Then myLabel.Image = My.Resources.ResourceShare.DeleteSmallHighlight
            ' With ShowHandCursor off the cursor is left unchanged on hover and leave.
            If _showHandCursor Then
                myLabel.Cursor = Cursors.Hand
            End If
            myLabel = Nothing
        End If
    End Sub

    Private Sub DeleteButton_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is Label Then
            Dim myLabel As Label = DirectCast(sender, Label)
            If myLabel.Image IsNot Nothing Then myLabel.Image = My.Resources.ResourceShare.DeleteSmall
            If _showHandCursor Then
                myLabel.Cursor = Cursors.Default
            End If
            myLabel = Nothing
        End If
    End Sub

#End Region

End Class
