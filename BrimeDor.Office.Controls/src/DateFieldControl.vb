' Wraps a date picker named Calendar with a caption label and a mandatory-field indicator. The
' constructor reads the user's date format from ApplicationRuntime.Cache, falling back to
' "dd-MM-yyyy". It applies that format to the picker, derives the picker's NullValue from it and
' starts with no value. Value passes straight through to Calendar.Value, Text formats that value,
' and the value-changed handler pushes any "Text" data binding to its source. ShowFieldMandatory
' runs on load, when focus leaves the picker and whenever Mandatory is set, and it shows or clears
' the indicator according to MandatoryConditionFulfilled.
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Controls.Interfaces

''' <summary>
''' Date field label and date picker user control
''' </summary>
Public Class DateFieldControl
    Implements IDataBoundControl, IMandatoryControl, ICaptionedControl

    Private _ErrorProvider As New ErrorProvider

    ''' <summary>
    ''' Date field control constructor
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _UserDateFormat = IIf(String.IsNullOrEmpty(ApplicationRuntime.Cache("DateFormat")), "dd-MM-yyyy", ApplicationRuntime.Cache("DateFormat"))
        ' The picker format is set only here, so later changes to UserDateFormat do not reach
        ' Calendar.
        Calendar.CustomFormat = _UserDateFormat
        Calendar.Format = DateTimePickerFormat.Custom
        ' NullValue gets the same format with its letters blanked by SetNullValue.
        Calendar.NullValue = SetNullValue(_UserDateFormat)
        ' Starts with no value, so a mandatory field counts as unfulfilled until a date is picked.
        Value = Nothing
        ' Created empty here; the setter can later replace the whole dictionary.
        _dataPropertyAndFieldList = New Dictionary(Of String, String)
    End Sub

    'Local date format
    Private Function SetNullValue(ByVal dateFormat As String) As String
        ' Upper-casing first lets lower-case letters match too. Each of D, M, Y, H, S and Z then
        ' becomes a space, while separators and length are kept; for example "dd-MM-yyyy" becomes
        ' "  -  -    ".
        dateFormat = dateFormat.ToUpper()
        dateFormat = dateFormat.Replace("D", " ")
        dateFormat = dateFormat.Replace("M", " ")
        dateFormat = dateFormat.Replace("Y", " ")
        dateFormat = dateFormat.Replace("H", " ")
        dateFormat = dateFormat.Replace("S", " ")
        dateFormat = dateFormat.Replace("Z", " ")
        Return dateFormat
    End Function

#Region "ID Property Control"

    ''' <summary>
    ''' ID property control
    ''' </summary>

    Private _ID As String
    Public Property ID() As String
        Get
            Return _ID
        End Get
        Set(ByVal value As String)
            _ID = value
            ' Setting ID also renames the control itself.
            Me.Name = value
            If _caption Is Nothing Then
                Me.Caption = value
            End If
        End Set
    End Property

#End Region

#Region "Text Property Control"

    ''' <summary>
    ''' Text property control
    ''' </summary>

    Private _Text As String

    Public Overrides Property Text() As String
        Get
            ' With no value, Text is empty. Otherwise the value is unboxed as DateTime and
            ' formatted with _UserDateFormat, giving dd-MM-yyyy form under the fallback format.
            If Value Is Nothing Then
                Return String.Empty
            End If
            Return DirectCast(Value, DateTime).ToString(_UserDateFormat)
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Same as Text, but formats with a format string the caller supplies instead of the user
    ''' format.
    ''' </summary>
    Public Overloads ReadOnly Property Text(ByVal fmt As String) As String
        Get
            If Value Is Nothing Then
                Return String.Empty
            End If
            Return DirectCast(Value, DateTime).ToString(fmt)
        End Get
    End Property
#End Region

#Region "Value Property Control"

    ''' <summary>
    ''' Value property control
    ''' </summary>

    Public Property Value() As Object
        Get
            ' No conversion happens here; the object is passed to and from Calendar unchanged.
            Return Calendar.Value
        End Get

        Set(ByVal value As Object)
            Calendar.Value = value
        End Set
    End Property

#End Region

#Region "ReadOnly Property Control"

    ''' <summary>
    ''' ReadOnly property control
    ''' </summary>

    Private _ReadOnly As Boolean
    Public Property [ReadOnly]() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal value As Boolean)
            _ReadOnly = value
            ' Read-only disables the picker outright rather than blocking edits some other way.
            Calendar.Enabled = Not _ReadOnly
        End Set
    End Property

#End Region

#Region "Readonlyvalueproperty control"
    Private _UserDateFormat As String

    ''' <summary>
    ''' After construction, only the Text getter reads this value.
    ''' </summary>
    Public Property UserDateFormat() As String
        Get
            Return _UserDateFormat
        End Get
        Set(ByVal value As String)
            _UserDateFormat = value
        End Set
    End Property

    Private Sub Calendar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calendar.ValueChanged
        If Not String.IsNullOrEmpty(Calendar.Text) Then
            Me.Text = Calendar.Text
        End If
        ' After each picker change, WriteValue copies the control's Text to the bound data source
        ' right away, if a "Text" binding exists.
        If Not IsNothing(DataBindings("Text")) Then
            DataBindings("Text").WriteValue()
        End If
    End Sub
    Private Sub DateFieldLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calendar.Leave
        ' Leaving the picker and loading the control both re-evaluate the indicator against the
        ' current value.
        ShowFieldMandatory()
    End Sub


    Private Sub DateFieldControlLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowFieldMandatory()
    End Sub
#End Region

#Region "IDataBoundControl Members"
    Private _dataPropertyAndFieldList As Dictionary(Of String, String)

    Public Property DataPropertyAndFieldList() As System.Collections.Generic.Dictionary(Of String, String) Implements Interfaces.IDataBoundControl.DataPropertyAndFieldList
        Get
            Return _dataPropertyAndFieldList
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _dataPropertyAndFieldList = value
        End Set
    End Property
#End Region

#Region "IMandatoryControlMembers"
    Private _mandatory As Boolean
    ''' <summary>
    ''' The setter refreshes the indicator at once, so turning Mandatory on with an empty picker
    ''' shows it immediately.
    ''' </summary>
    Public Property Mandatory() As Boolean Implements IMandatoryControl.Mandatory
        Get
            Return _mandatory
        End Get
        Set(ByVal value As Boolean)
            _mandatory = value
            ShowFieldMandatory()
        End Set
    End Property
    Private _originalMandatoryState As Boolean
    ''' <summary>
    ''' Held apart from Mandatory so ResetMandatoryState can return to it after Mandatory has been
    ''' changed at run time.
    ''' </summary>
    Public Property OriginalMandatoryState() As Boolean Implements IMandatoryControl.OriginalMandatoryState
        Get
            Return _originalMandatoryState
        End Get
        Set(ByVal value As Boolean)
            _originalMandatoryState = value
        End Set
    End Property
    Public Sub ResetMandatoryState() Implements IMandatoryControl.ResetMandatoryState
        ' Goes through the Mandatory setter, so the indicator refreshes as part of the reset.
        Mandatory = OriginalMandatoryState
    End Sub
    Private _mandatoryMessage As String
    Public Property MandatoryMessage() As String Implements IMandatoryControl.MandatoryMessage
        Get
            Return _mandatoryMessage
        End Get
        Set(ByVal value As String)
            _mandatoryMessage = value
        End Set
    End Property

    Private _mandatoryProvider As MandatoryProvider
    Public Property MandatoryProvider() As System.Windows.Forms.ErrorProvider Implements IMandatoryControl.MandatoryProvider
        Get
            Return _mandatoryProvider
        End Get
        Set(ByVal value As System.Windows.Forms.ErrorProvider)
            ' The value is cast to MandatoryProvider, so only a MandatoryProvider or Nothing fits
            ' here; the alternate setter below works the same way.
            _mandatoryProvider = CType(value, MandatoryProvider)
        End Set
    End Property

    Private _alternateMandatoryProvider As MandatoryProvider
    Public Property AlternateMandatoryProvider() As System.Windows.Forms.ErrorProvider Implements IMandatoryControl.AlternateMandatoryProvider
        Get
            Return _alternateMandatoryProvider
        End Get
        Set(ByVal value As System.Windows.Forms.ErrorProvider)
            _alternateMandatoryProvider = CType(value, MandatoryProvider)
        End Set
    End Property

    Private Sub ShowFieldMandatory(Optional ByRef errorProvider As System.Windows.Forms.ErrorProvider = Nothing, Optional ByVal errorMessage As String = "") Implements IMandatoryControl.ShowFieldMandatory
        ' An explicit errorProvider takes precedence and gets SetError with errorMessage.
        ' Otherwise _mandatoryProvider is used, and nothing changes when it is Nothing.
        If Not MandatoryConditionFulfilled() Then
            If errorProvider IsNot Nothing Then
                errorProvider.SetError(Calendar, errorMessage)
            ElseIf _mandatoryProvider IsNot Nothing Then
                ' When AlwaysShowMandatoryIcon, UseAlternateMandatoryProvider and an alternate
                ' provider are all present, the two providers swap roles. An unfulfilled field
                ' clears the alternate and shows the message on the main provider, and a fulfilled
                ' one clears the main provider and shows the message on the alternate.
                If _alwaysShowMandatoryIcon AndAlso _useAlternateMandatoryProvider AndAlso _alternateMandatoryProvider IsNot Nothing Then
                    _alternateMandatoryProvider.SetMandatory(Calendar, String.Empty)
                End If
                _mandatoryProvider.SetMandatory(Calendar, _mandatoryMessage)
            End If
        Else
            If errorProvider IsNot Nothing Then
                errorProvider.SetError(Calendar, String.Empty)
            ElseIf _mandatoryProvider IsNot Nothing Then
                _mandatoryProvider.SetMandatory(Calendar, String.Empty)
                If _alwaysShowMandatoryIcon AndAlso _useAlternateMandatoryProvider AndAlso _alternateMandatoryProvider IsNot Nothing Then
                    _alternateMandatoryProvider.SetMandatory(Calendar, _mandatoryMessage)
                End If
            End If
        End If
    End Sub
    Function MandatoryConditionFulfilled() As Boolean Implements IMandatoryControl.MandatoryConditionFulfilled
        ' Fulfilled when the field is not mandatory or Calendar holds any value; the date itself
        ' is not checked.
        Return (Not Mandatory) OrElse _
               (Calendar.Value IsNot Nothing)
    End Function

    Private _alwaysShowMandatoryIcon As Boolean
    ''' <summary>
    ''' Only ShowFieldMandatory reads this, and only together with UseAlternateMandatoryProvider and
    ''' a set alternate provider.
    ''' </summary>
    Public Property AlwaysShowMandatoryIcon() As Boolean Implements IMandatoryControl.AlwaysShowMandatoryIcon
        Get
            Return _alwaysShowMandatoryIcon
        End Get
        Set(ByVal value As Boolean)
            _alwaysShowMandatoryIcon = value
        End Set
    End Property

    Private _useAlternateMandatoryProvider As Boolean
    Public Property UseAlternateMandatoryProvider() As Boolean Implements IMandatoryControl.UseAlternateMandatoryProvider
        Get
            Return _useAlternateMandatoryProvider
        End Get
        Set(ByVal value As Boolean)
            _useAlternateMandatoryProvider = value
        End Set
    End Property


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
            Me.Label.Text = value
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
            Me.pnlLabel.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' Font, colour and alignment pass straight through to the designer Label with no backing
    ''' field.
    ''' </summary>
    Public Property CaptionFont() As System.Drawing.Font Implements Interfaces.ICaptionedControl.CaptionFont
        Get
            Return Me.Label.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            Me.Label.Font = value
        End Set
    End Property


    Public Property CaptionForeColor() As System.Drawing.Color Implements Interfaces.ICaptionedControl.CaptionForeColor
        Get
            Return Me.Label.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.Label.ForeColor = value
        End Set
    End Property
    Public Property CaptionAlign() As System.Drawing.ContentAlignment Implements Interfaces.ICaptionedControl.CaptionAlign
        Get
            Return Me.Label.TextAlign
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            Me.Label.TextAlign = value
        End Set
    End Property

#End Region

End Class
