' Keeps a flowing list of clickable text labels inside flpnlTagList, one per distinct trimmed tag
' name, with a caption label for ICaptionedControl. AddTag builds each label through
' AddNewTagControl. That method stores the name in the label's Name, which serves as the lookup
' key, and in its Text and Tag, and it wires the click and hover handlers. A click sends the
' label's Tag back through RemoveTag. RemoveTag raises TagRemoving so a handler can cancel,
' removes the label when AllowTagRemoval is set, then raises TagRemoved. The hover handlers read
' ShowHandCursor and ShowUnderline on each event, so changing them affects tags that already
' exist.
Imports System.ComponentModel

''' <summary>
''' Curve tag list control
''' </summary>
Public Class CurveTagListControl
    Implements BrimeDor.Office.Controls.Interfaces.ICaptionedControl

#Region "Enum"

    ''' <summary>
    ''' RemoveTag raises this before removing a label. If a handler sets e.Cancel to True, RemoveTag
    ''' returns False and TagRemoved is not raised.
    ''' </summary>
    Public Event TagRemoving(ByVal tagName As String, ByVal e As CancelEventArgs)

    ''' <summary>
    ''' Raised with the trimmed name once TagRemoving has not been cancelled.
    ''' </summary>
    Public Event TagRemoved(ByVal tagName As String)

#End Region

#Region "Property"

    ''' <summary>
    ''' Tag_MouseHover and Tag_MouseLeave read this on every event; it is not stored in each label
    ''' when the label is created.
    ''' </summary>
    Private _showUnderline As Boolean = True
    <DefaultValue(GetType(Boolean), "true"), Description("Show the tags with underline when mouse over"), Category("Behavior")> _
    Public Property ShowUnderline() As Boolean
        Get
            Return _showUnderline
        End Get
        Set(ByVal value As Boolean)
            _showUnderline = value
        End Set
    End Property

    Private _showHandCursor As Boolean = True
    <Category("Behavior"), DefaultValue(GetType(Boolean), "true"), Description("Change the cursor to hand cursor when mouse over the tag")> _
    Public Property ShowHandCursor() As Boolean
        Get
            Return _showHandCursor
        End Get
        Set(ByVal value As Boolean)
            _showHandCursor = value
        End Set
    End Property

    Private _maximumNumberOfTags As Integer = 0
    Friend Property MaximumNumberOfTags() As Integer
        Get
            Return _maximumNumberOfTags
        End Get
        Set(ByVal value As Integer)
            _maximumNumberOfTags = value
        End Set
    End Property

    Private _allowTagRemoval As Boolean = True
    <Category("Behavior"), DefaultValue(GetType(Boolean), "true"), Description("Allow to remove tag from the list when clicked")> _
    Public Property AllowTagRemoval() As Boolean
        Get
            Return _allowTagRemoval
        End Get
        Set(ByVal value As Boolean)
            _allowTagRemoval = value
        End Set
    End Property

    ''' <summary>
    ''' Counts the flow panel's child controls, which hold one label per tag added through AddTag.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property TagsCount() As Integer
        Get
            Return flpnlTagList.Controls.Count
        End Get
    End Property

    ''' <summary>
    ''' Passes straight through to cpnlTagControl's border colour and keeps no field of its own.
    ''' </summary>
    <DefaultValue(GetType(Color), "true"), Description("Change the color of the curve border"), Category("Appearances")> _
    Public Property BorderColor() As Color
        Get
            Return cpnlTagControl.BorderColor
        End Get
        Set(ByVal value As Color)
            cpnlTagControl.BorderColor = value
        End Set
    End Property

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Method"

    ''' <summary>
    ''' Adds each entry in order through the single-name overload, so blank entries and duplicates
    ''' are skipped one by one. A Nothing array adds nothing.
    ''' </summary>
    Public Sub AddTag(ByVal tags As String())
        If tags Is Nothing Then Return

        For Each tag As String In tags
            AddTag(tag)
        Next
    End Sub

    Public Sub AddTag(ByVal tagName As String)
        ' Nothing, empty and whitespace-only names are ignored; for example "  " trims to "" and
        ' returns here.
        If tagName Is Nothing OrElse String.IsNullOrEmpty(tagName.Trim) Then Return

        tagName = tagName.Trim()

        ' Label names are the keys, and WinForms key lookup ignores case, so an existing "Red"
        ' blocks a later " red " once it is trimmed to "red".
        If flpnlTagList.Controls.ContainsKey(tagName) Then Return
        flpnlTagList.Controls.Add(AddNewTagControl(tagName))
    End Sub

    ''' <summary>
    ''' Removes in order and returns False at the first tag whose TagRemoving is cancelled; tags
    ''' removed before it stay removed. A Nothing array returns False.
    ''' </summary>
    Public Function RemoveTag(ByVal tags As String()) As Boolean
        If tags Is Nothing Then Return False
        For Each tag As String In tags
            If Not RemoveTag(tag) Then Return False
        Next
        Return True
    End Function

    Public Function RemoveTag(ByVal tagName As String) As Boolean
        ' Blank names return True without raising any event, as do names not found by the
        ' ContainsKey check below.
        If tagName Is Nothing OrElse String.IsNullOrEmpty(tagName.Trim) Then Return True

        tagName = tagName.Trim()

        If flpnlTagList.Controls.ContainsKey(tagName) Then
            ' A fresh args object is made per call with Cancel False, so when no handler is
            ' attached the removal goes ahead.
            Dim e As New CancelEventArgs

            RaiseEvent TagRemoving(tagName, e)

            If e.Cancel Then Return False

            If _allowTagRemoval Then flpnlTagList.Controls.RemoveByKey(tagName)

            RaiseEvent TagRemoved(tagName)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Removes all labels at once without raising TagRemoving or TagRemoved.
    ''' </summary>
    Public Sub ClearTags()
        flpnlTagList.Controls.Clear()
    End Sub

    ''' <summary>
    ''' Joins label names in display order with commas; tags "red" and "blue" give "red,blue", and
    ''' an empty list gives "".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim tags As New Text.StringBuilder
        For Each item As Label In flpnlTagList.Controls
            ' Length is used as a Boolean, so a comma goes before every name except the first.
            If tags.Length Then tags.Append(",")
            tags.Append(item.Name)
        Next
        Return tags.ToString
    End Function

#End Region

#Region "Private"

    ''' <summary>
    ''' Name is the key that AddTag and RemoveTag look up, and Tag carries the same string back to
    ''' Tag_Click. UseMnemonic False shows an ampersand literally. Font and ForeColor are copied
    ''' from this control when the label is created.
    ''' </summary>
    Private Function AddNewTagControl(ByVal tag As String) As Label
        AddNewTagControl = New Label With {.Text = tag, .Name = tag, .Tag = tag, .Font = Font, .ForeColor = ForeColor, .UseMnemonic = False, .AutoSize = True}
        AddNewTagControl.Padding = New Padding(4)
        AddHandler AddNewTagControl.Click, AddressOf Tag_Click
        AddHandler AddNewTagControl.MouseHover, AddressOf Tag_MouseHover
        AddHandler AddNewTagControl.MouseLeave, AddressOf Tag_MouseLeave
    End Function

#End Region

#Region "Event"

    Private Sub Tag_Click(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is Label Then
            Dim label As Label = CType(sender, Label)

            ' Tag holds the same trimmed name the label was keyed by. RemoveTag raises TagRemoving
            ' and TagRemoved once, and takes the label out only when AllowTagRemoval is set.
            RemoveTag(CStr(label.Tag))

            label = Nothing
        End If
    End Sub

    Private Sub Tag_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        SuspendLayout()

        ' The hand cursor is set on the whole parent form, and MouseLeave sets the form back to
        ' Default.
        If _showHandCursor Then ParentForm.Cursor = Cursors.Hand
        If _showUnderline AndAlso TypeOf sender Is Label Then
            ' SuspendLayout and ResumeLayout wrap this font change, which can resize the
            ' auto-sized label, so layout runs once after it.
            DirectCast(sender, Label).Font = New Font(Font, FontStyle.Underline)
        End If

        ResumeLayout()
    End Sub

    Private Sub Tag_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        SuspendLayout()

        If _showHandCursor Then ParentForm.Cursor = Cursors.Default
        If _showUnderline AndAlso TypeOf sender Is Label Then
            ' Restores the control's current Font, not whatever font the label had before
            ' hovering.
            DirectCast(sender, Label).Font = Font
        End If

        ResumeLayout()
    End Sub

#End Region

#Region "ICaptionedControl"

    Private _caption As String = "Label"
    ''' <summary>
    ''' The setter writes both the field and the designer Label, and the getter returns the field.
    ''' </summary>
    Public Property Caption() As String Implements Interfaces.ICaptionedControl.Caption
        Get
            Return _caption
        End Get
        Set(ByVal value As String)
            _caption = value
            Label.Text = value
        End Set
    End Property

    Private _showCaption As Boolean = True
    Public Property ShowCaption() As Boolean Implements Interfaces.ICaptionedControl.ShowCaption
        Get
            Return _showCaption
        End Get
        Set(ByVal value As Boolean)
            _showCaption = value
            ' Hides the whole caption panel, not just the label inside it.
            pnlLabel.Visible = value
        End Set

    End Property

    ''' <summary>
    ''' Font, colour and alignment pass straight through to the designer Label with no backing
    ''' field.
    ''' </summary>
    Public Property CaptionFont() As Font Implements Interfaces.ICaptionedControl.CaptionFont
        Get
            Return Label.Font
        End Get
        Set(ByVal value As Font)
            Label.Font = value
        End Set
    End Property

    <DefaultValue(GetType(SystemColors), "GrayText")> _
    Public Property CaptionForeColor() As Color Implements Interfaces.ICaptionedControl.CaptionForeColor
        Get
            Return Label.ForeColor
        End Get
        Set(ByVal value As Color)
            Label.ForeColor = value
        End Set
    End Property

    Public Property CaptionAlign() As ContentAlignment Implements Interfaces.ICaptionedControl.CaptionAlign
        Get
            Return Label.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            Label.TextAlign = value
        End Set
    End Property

#End Region

End Class
