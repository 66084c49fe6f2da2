' Builds a captioned group of radio-button options inside pnlRadioButtons and keeps the chosen
' option's caption in Value. AddOption creates each button, docks and pads it from the orientation
' fields that SetOrientationParameters computes, and wires its CheckedChanged to SetParentValue,
' which copies the caption into Value and raises OptionsFieldChanged. SetValue checks an option by
' caption or by index, while SelectedValue and SelectedItem read the selection back by scanning
' the panel's Controls collection. The caption properties forward to the Label control, and
' ClearItems unhooks and removes the options.
Imports BrimeDor.Office.Controls.Interfaces
Imports System.ComponentModel

''' <summary>
''' The index used by SelectedValue, SetValue(Integer) and SetOptionSize is the position in
''' pnlRadioButtons.Controls, where BringToFront in AddOption puts the newest option at 0, so after
''' adding A, B and C, index 0 is C and index 2 is A.
''' </summary>
Public Class OptionFieldControl
    Implements IDataBoundControl, ICaptionedControl

    Private _id As String
    Private _value As String

    Private _setHorizontal As Boolean = True
    ''' <summary>
    ''' SetOrientationParameters recomputes these only when SetHorizontal or GapBetweenControls is
    ''' assigned; until then they keep DockStyle.None and an empty Padding, and AddOption applies
    ''' them as they are.
    ''' </summary>
    Private _dockStyle As DockStyle
    Private _padding As Padding
    Private _gapBetweenControls As Integer = 0

    Public Sub New()
        InitializeComponent()
        _dataPropertyAndFieldList = New Dictionary(Of String, String)
    End Sub

#Region ""

    Public Property ID() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            ' Assigning the ID also renames the control; the caption follows the ID only while
            ' _caption is Nothing, and since it starts as "Label" that happens only after Caption
            ' has been set to Nothing.
            _id = value
            MyBase.Name = value
            If _caption Is Nothing Then
                Caption = value
            End If
        End Set
    End Property

#End Region

#Region " Properties "

    ''' <summary>
    ''' Holds the caption of the last option that raised CheckedChanged or was chosen through
    ''' SetValue; assigning it directly checks no option.
    ''' </summary>
    Public Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal value As String)
            _value = value
        End Set
    End Property

    ''' <summary>
    ''' Scans from the highest index down and returns the first checked option's index, or -1 when
    ''' the panel is empty or nothing is checked; assigning calls the Integer overload of SetValue.
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            If pnlRadioButtons.Controls.Count = 0 Then Return -1
            For i As Integer = pnlRadioButtons.Controls.Count - 1 To 0 Step -1
                If TypeOf pnlRadioButtons.Controls.Item(i) Is RadioButton Then
                    If CType(pnlRadioButtons.Controls.Item(i), RadioButton).Checked Then Return i
                End If
            Next
            Return -1
        End Get
        Set(ByVal value As Integer)
            SetValue(value)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same scan as SelectedValue but returns the checked RadioButton itself, or Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedItem() As RadioButton
        Get
            If pnlRadioButtons.Controls.Count = 0 Then Return Nothing
            For i As Integer = pnlRadioButtons.Controls.Count - 1 To 0 Step -1
                If TypeOf pnlRadioButtons.Controls.Item(i) Is RadioButton Then
                    If CType(pnlRadioButtons.Controls.Item(i), RadioButton).Checked Then
                        Return CType(pnlRadioButtons.Controls.Item(i), RadioButton)
                    End If
                End If
            Next
            Return Nothing
        End Get
    End Property

    Public Property SetHorizontal() As Boolean
        Get
            Return _setHorizontal
        End Get
        Set(ByVal value As Boolean)
            _setHorizontal = value
            ' The order matters because UpdateRadioButtons copies the fields just refreshed:
            ' switching to vertical with a gap of 6 gives every option Dock Top and a bottom
            ' padding of 6.
            SetOrientationParameters()
            UpdateRadioButtons()
        End Set
    End Property

    Public Property GapBetweenControls() As Integer
        Get
            Return _gapBetweenControls
        End Get
        Set(ByVal value As Integer)
            _gapBetweenControls = value
            SetOrientationParameters()
            UpdateRadioButtons()
        End Set
    End Property

    Private Sub UpdateRadioButtons()
        If pnlRadioButtons.Controls.Count <= 0 Then Return

        For i As Integer = 0 To pnlRadioButtons.Controls.Count - 1
            If TypeOf pnlRadioButtons.Controls.Item(i) Is RadioButton Then
                ' Dock and Padding are reapplied to every existing option so orientation and gap
                ' changes reach them too. The options keep their order: bringing each to the front
                ' in turn would reverse it.
                pnlRadioButtons.Controls.Item(i).Dock = _dockStyle
                pnlRadioButtons.Controls.Item(i).Padding = _padding
            End If
        Next
    End Sub

    ''' <summary>
    ''' Horizontal options dock to the left, each GapBetweenControls from the next; vertical
    ''' options dock to the top, GapBetweenControls apart.
    ''' </summary>
    Private Sub SetOrientationParameters()
        If _setHorizontal Then
            _dockStyle = DockStyle.Left
            _padding = New Padding(0, 0, _gapBetweenControls, 0)
        Else
            _dockStyle = DockStyle.Top
            _padding = New Padding(0, 0, 0, _gapBetweenControls)
        End If
    End Sub

    Private Sub ResizeRadioButtonsPanel()
        If pnlRadioButtons.Controls.Count = 0 Then Return
    End Sub

#End Region

    Public Sub AddOption(controlName As String, caption As String, Optional value As String = "")
        Dim radioButton As New RadioButton

        With radioButton
            .Name = controlName
            .Text = caption
            .AutoSize = True
        End With

        pnlRadioButtons.Controls.Add(radioButton)

        With radioButton
            ' Docking lays controls out from the highest index down, so moving the new button to
            ' index 0 with BringToFront places it after the earlier options on screen.
            .Dock = _dockStyle
            .Padding = _padding
            .BringToFront()
            ' ClearItems removes this handler again before taking the button out of the panel.
            AddHandler .CheckedChanged, AddressOf SetParentValue
        End With

        ResizeRadioButtonsPanel()

    End Sub

    Public Sub SetValue(value As String)
        If pnlRadioButtons.Controls.Count <= 0 Then Return

        Try
            Dim ctl As RadioButton
            ' Every option whose caption equals value is checked, and the panel must hold only
            ' RadioButtons because For Each casts each child. Assigning Value here covers an
            ' option that was already checked, where setting Checked raises no CheckedChanged.
            For Each ctl In pnlRadioButtons.Controls

                With ctl
                    If .Text = value Then
                        .Checked = True
                        Me.Value = .Text
                    End If
                End With
            Next

        Catch ex As Exception
            ' Failures reach the caller as a plain Exception carrying the original message.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub SetValue(Index As Integer)
        If pnlRadioButtons.Controls.Count <= 0 Then Return

        Try
            ' An index out of range, or one that lands on a child of another type, changes nothing
            ' and raises no error.
            For i As Integer = 0 To pnlRadioButtons.Controls.Count - 1
                If TypeOf pnlRadioButtons.Controls.Item(i) Is RadioButton AndAlso i = Index Then
                    With DirectCast(pnlRadioButtons.Controls.Item(i), RadioButton)
                        .Checked = True
                        Value = .Text
                        Return
                    End With
                End If
            Next

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub SetOptionSize(Index As Integer, Size As Drawing.Size)
        If pnlRadioButtons.Controls.Count <= 0 Then Return

        Try
            ' The gap is added along the layout direction: Size 80x20 with a gap of 10 becomes
            ' 90x20 when horizontal and 80x30 when vertical.
            If _setHorizontal Then
                Size = New Drawing.Size(Size.Width + _gapBetweenControls, Size.Height)
            Else
                Size = New Drawing.Size(Size.Width, Size.Height + _gapBetweenControls)
            End If
            For i As Integer = 0 To pnlRadioButtons.Controls.Count - 1
                If TypeOf pnlRadioButtons.Controls.Item(i) Is RadioButton AndAlso i = Index Then
                    With DirectCast(pnlRadioButtons.Controls.Item(i), RadioButton)
                        .Size = Size
                    End With
                End If
            Next

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        ResizeRadioButtonsPanel()

    End Sub

    Public Sub SetOptionSize(Index As Integer, Width As Integer)
        Try
            ' The bounds check stops out-of-range indices before Controls.Item is read; the option
            ' keeps its current height, which the Size overload then adjusts for the gap.
            If Index <= pnlRadioButtons.Controls.Count - 1 And Index >= 0 Then SetOptionSize(Index, New Drawing.Size(Width, pnlRadioButtons.Controls.Item(Index).Size.Height))
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        ResizeRadioButtonsPanel()

    End Sub

    Public Sub ClearItems()

        ' Walks backwards because RemoveAt shifts each later child down one place, so a forward
        ' loop would skip the child after each removal.
        For i As Integer = pnlRadioButtons.Controls.Count - 1 To 0 Step -1

            If TypeOf pnlRadioButtons.Controls.Item(i) Is RadioButton Then
                With DirectCast(pnlRadioButtons.Controls.Item(i), RadioButton)
                    RemoveHandler .CheckedChanged, AddressOf SetParentValue
                    pnlRadioButtons.Controls.RemoveAt(i)
                End With
            End If
        Next

        ' The field is reset directly rather than through Value, so clearing raises no
        ' OptionsFieldChanged.
        _value = String.Empty
    End Sub

    Public Event OptionsFieldChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' CheckedChanged fires both for the option gaining the check and for the one losing it, so a
    ''' single change of selection runs this twice and raises OptionsFieldChanged twice; the
    ''' RadioButton, not this control, is passed on as sender.
    ''' </summary>
    Private Sub SetParentValue(sender As Object, e As EventArgs)
        Value = TryCast(sender, RadioButton).Text
        RaiseEvent OptionsFieldChanged(sender, New EventArgs)
    End Sub

    ''' <summary>
    ''' Created empty in the constructor so entries can be added at once; the setter replaces the
    ''' whole dictionary.
    ''' </summary>
    Private _dataPropertyAndFieldList As Dictionary(Of String, String)
    Public Property DataPropertyAndFieldList() As System.Collections.Generic.Dictionary(Of String, String) Implements IDataBoundControl.DataPropertyAndFieldList
        Get
            Return _dataPropertyAndFieldList
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))
            _dataPropertyAndFieldList = value
        End Set
    End Property

#Region "ICaptionedControl Properties"
    Private _caption As String = "Label"
    <Category("Appearance")>
    <Description("The caption associated with the control")>
    <DefaultValue("Label")>
    Public Property Caption() As String Implements ICaptionedControl.Caption
        Get
            Return _caption
        End Get
        Set(value As String)
            _caption = value
            ' Caption is kept in its own field and copied to Label, while the font, colour and
            ' alignment properties below live only on Label itself.
            Label.Text = _caption
        End Set
    End Property

    Private _showCaption As Boolean = True
    <DefaultValue("True")>
    <Description("Show or hide the caption")>
    <Category("Appearance")>
    Public Property ShowCaption() As Boolean Implements ICaptionedControl.ShowCaption
        Get
            Return _showCaption
        End Get
        Set(value As Boolean)
            _showCaption = value
            ' Hiding the caption only toggles Label.Visible, so _caption and Label.Text keep their
            ' values.
            Label.Visible = _showCaption
        End Set
    End Property

    <Category("Appearance")>
    <Description("The font used to display caption")>
    <DefaultValue("Microsoft Sans Serif, 8.25pt")>
    Public Property CaptionFont() As Drawing.Font Implements ICaptionedControl.CaptionFont
        Get
            Return Label.Font
        End Get
        Set(value As Drawing.Font)
            Label.Font = value
        End Set
    End Property

    <Category("Appearance")>
    <Description("The foreground color, which is used to display caption")>
    <DefaultValue(GetType(System.Drawing.SystemColors), "ControlText")>
    Public Property CaptionForeColor() As Color Implements ICaptionedControl.CaptionForeColor
        Get
            Return Label.ForeColor
        End Get
        Set(value As Color)
            Label.ForeColor = value
        End Set
    End Property

    <Category("Appearance")>
    <DefaultValue(GetType(System.Drawing.ContentAlignment), "MiddleLeft")>
    <Description("Determines the position of the caption in the label")>
    Public Property CaptionAlign() As System.Drawing.ContentAlignment Implements ICaptionedControl.CaptionAlign
        Get
            Return Label.TextAlign
        End Get
        Set(value As System.Drawing.ContentAlignment)
            Label.TextAlign = value
        End Set
    End Property
#End Region

End Class
