' Wraps a text box, Memobox, with a caption Label on pnlLabel, and passes its text, size and
' read-only state through its own properties while implementing the data-binding, mandatory and
' caption interfaces. Edits in Memobox are copied into Text and written straight to any "Text"
' binding. ShowFieldMandatory refreshes the mandatory icons whenever Mandatory changes, the
' control loads or Memobox loses focus. It uses MandatoryConditionFulfilled to choose between
' showing and clearing them.
Partial Public Class MemoFieldControl : Implements Interfaces.IDataBoundControl, Interfaces.IMandatoryControl, Interfaces.ICaptionedControl


    Dim _ErrorProvider As New ErrorProvider
    Private _ID As String
    Private _Text As String
    Private _Size As Size
    Private _ReadOnly As Boolean

    Public Sub New()
        ' Dit aanroep is vereist voor de Windows Form-ontwerper.

        InitializeComponent()

        ' Voeg eventuele initialiserende activiteiten toe na de InitializeComponent() aanroep.
        _dataPropertyAndFieldList = New Dictionary(Of String, String)()
    End Sub

    Public Property ID() As String
        Get
            Return _ID
        End Get
        Set(ByVal value As String)

            _ID = value
            Me.Memobox.Name = _ID
            Me.Name = _ID
            ' _Caption starts as "Label", so the ID becomes the caption only after Caption has
            ' been set to Nothing.
            If _Caption Is Nothing Then
                Caption = _ID
            End If


        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
            Memobox.Text = _Text
        End Set
    End Property

    Public Property FieldSize() As Size
        Get
            Return _Size
        End Get
        Set(ByVal value As Size)
            ' Only Memobox is resized; the control's own Size is left as it is.
            _Size = value
            Memobox.Size = value
        End Set
    End Property

    Public Property [ReadOnly]() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal value As Boolean)
            _ReadOnly = value
            Me.Memobox.ReadOnly = _ReadOnly
        End Set
    End Property

#Region "Events"

#Region "MemoboxFieldEvents"

    Private Sub MemoboxFieldChanged(sender As Object, e As System.EventArgs) Handles Memobox.TextChanged
        ' The Text getter returns the cached _Text, so user edits must be copied here for Text to
        ' reflect them.
        Me.Text = TryCast(sender, TextBox).Text

        ' DataBindings returns Nothing when no binding targets Text; WriteValue pushes every
        ' change to the data source at once instead of waiting for validation.
        If Not IsNothing(DataBindings("Text")) Then
            DataBindings("Text").WriteValue()
        End If

    End Sub

    Private Sub MemoboxFieldLeave(sender As Object, e As System.EventArgs) Handles Memobox.Leave
        ShowFieldMandatory()

    End Sub


    Private Sub MemoboxFieldControlLoad(sender As Object, e As System.EventArgs) Handles Me.Load
        ShowFieldMandatory()

    End Sub

#End Region

#End Region

#Region "Data Binding"

    Dim _dataPropertyAndFieldList As Dictionary(Of String, String)

    Public Property DataPropertyAndFieldList() As Dictionary(Of String, String) Implements Interfaces.IDataBoundControl.DataPropertyAndFieldList
        Get
            Return _dataPropertyAndFieldList
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _dataPropertyAndFieldList = value
        End Set
    End Property

#End Region

#Region "Mandatory Checking"

    Dim _mandatory As Boolean
    ''' <summary>
    ''' Holds the value ResetMandatoryState restores; setting it does not change Mandatory by
    ''' itself.
    ''' </summary>
    Dim _originalMandatoryState As Boolean
    Dim _mandatoryMessage As String
    Dim _mandatoryProvider As MandatoryProvider
    Dim _alternateMandatoryProvider As MandatoryProvider
    Dim _alwaysShowMandatoryIcon As Boolean
    Dim _useAlternateMandatoryProvider As Boolean


    Public Property Mandatory() As Boolean Implements Interfaces.IMandatoryControl.Mandatory
        Get
            Return _mandatory
        End Get
        Set(ByVal value As Boolean)
            _mandatory = value
            ShowFieldMandatory()
        End Set
    End Property

    Public Property OriginalMandatoryState() As Boolean Implements Interfaces.IMandatoryControl.OriginalMandatoryState
        Get
            Return _originalMandatoryState
        End Get
        Set(ByVal value As Boolean)
            _originalMandatoryState = value
        End Set
    End Property

    Public Sub ResetMandatoryState() Implements Interfaces.IMandatoryControl.ResetMandatoryState
        ' Going through the Mandatory setter rather than the field also refreshes the icons.
        Mandatory = OriginalMandatoryState
    End Sub

    Public Property MandatoryMessage() As String Implements Interfaces.IMandatoryControl.MandatoryMessage
        Get
            Return _mandatoryMessage
        End Get
        Set(ByVal value As String)
            _mandatoryMessage = value
        End Set
    End Property

    Public Property MandatoryProvider As System.Windows.Forms.ErrorProvider Implements Interfaces.IMandatoryControl.MandatoryProvider
        Get
            Return _mandatoryProvider
        End Get
        Set(value As System.Windows.Forms.ErrorProvider)
            ' CType needs a MandatoryProvider: assigning a plain ErrorProvider throws
            ' InvalidCastException, while Nothing is stored as Nothing.
            _mandatoryProvider = CType(value, MandatoryProvider)
        End Set
    End Property

    Public Property AlternateMandatoryProvider As System.Windows.Forms.ErrorProvider Implements Interfaces.IMandatoryControl.AlternateMandatoryProvider
        Get
            Return _alternateMandatoryProvider
        End Get
        Set(value As System.Windows.Forms.ErrorProvider)
            _alternateMandatoryProvider = CType(value, MandatoryProvider)
        End Set
    End Property

    ''' <summary>
    ''' A provider passed in takes precedence: it gets errorMessage when the condition fails and an
    ''' empty string when it holds, and the stored providers are left unchanged. Without one,
    ''' nothing is shown unless MandatoryProvider is set.
    ''' </summary>
    Private Sub ShowFieldMandatory(Optional ByRef errorProvider As ErrorProvider = Nothing, Optional ByVal errorMessage As String = "") Implements Interfaces.IMandatoryControl.ShowFieldMandatory
        If Not MandatoryConditionFulfilled() Then

            If Not errorProvider Is Nothing Then
                errorProvider.SetError(Memobox, errorMessage)
            ElseIf Not _mandatoryProvider Is Nothing Then
                ' With AlwaysShowMandatoryIcon and UseAlternateMandatoryProvider both on, the two
                ' providers trade places. An empty mandatory field clears the alternate icon and
                ' shows the main one with MandatoryMessage. After typing "x" and leaving, the main
                ' icon is cleared and the alternate one shows the message. SetMandatory skips
                ' SetError when the text is unchanged, and an empty text removes the icon.
                If _alwaysShowMandatoryIcon AndAlso _useAlternateMandatoryProvider AndAlso Not _alternateMandatoryProvider Is Nothing Then _
                 _alternateMandatoryProvider.SetMandatory(Memobox, String.Empty)
                _mandatoryProvider.SetMandatory(Memobox, _mandatoryMessage)
            End If
        Else
            If Not errorProvider Is Nothing Then
                errorProvider.SetError(Memobox, String.Empty)
            ElseIf Not _mandatoryProvider Is Nothing Then
                _mandatoryProvider.SetMandatory(Memobox, String.Empty)
                If _alwaysShowMandatoryIcon AndAlso _useAlternateMandatoryProvider AndAlso Not _alternateMandatoryProvider Is Nothing Then _
                 _alternateMandatoryProvider.SetMandatory(Memobox, _mandatoryMessage)
            End If
        End If
    End Sub

    Public Function MandatoryConditionFulfilled() As Boolean Implements Interfaces.IMandatoryControl.MandatoryConditionFulfilled
        ' A non-mandatory field always passes; a mandatory one passes on any non-empty text, so a
        ' single space counts as filled.
        If Not Mandatory Then Return True
        Return Not String.IsNullOrEmpty(Memobox.Text)
    End Function

    Public Property AlwaysShowMandatoryIcon As Boolean Implements Interfaces.IMandatoryControl.AlwaysShowMandatoryIcon
        Get
            Return _alwaysShowMandatoryIcon
        End Get
        Set(value As Boolean)
            _alwaysShowMandatoryIcon = value
        End Set
    End Property

    Public Property UseAlternateMandatoryProvider As Boolean Implements Interfaces.IMandatoryControl.UseAlternateMandatoryProvider
        Get
            Return _useAlternateMandatoryProvider
        End Get
        Set(value As Boolean)
            _useAlternateMandatoryProvider = value
        End Set
    End Property


#End Region

#Region "Caption"
    Dim _Caption As String = "Label"
    Dim _showCaption As Boolean = True

    Public Property Caption() As String Implements Interfaces.ICaptionedControl.Caption
        Get
            Return _Caption
        End Get
        Set(ByVal value As String)
            _Caption = value
            Label.Text = _Caption
        End Set
    End Property

    Public Property ShowCaption() As Boolean Implements Interfaces.ICaptionedControl.ShowCaption
        Get
            Return _showCaption
        End Get
        Set(ByVal value As Boolean)
            ' The flag is kept in its own field; the getter does not read the panel's Visible
            ' back.
            _showCaption = value

            pnlLabel.Visible = _showCaption

        End Set
    End Property

    ''' <summary>
    ''' Font, color and alignment are not cached but read and written on Label directly, unlike
    ''' Caption, which also keeps _Caption.
    ''' </summary>
    Public Property CaptionFont() As System.Drawing.Font Implements Interfaces.ICaptionedControl.CaptionFont
        Get
            Return Label.Font
        End Get
        Set(ByVal newFont As System.Drawing.Font)
            Label.Font = newFont
        End Set
    End Property


    Public Property CaptionForeColor() As System.Drawing.Color Implements Interfaces.ICaptionedControl.CaptionForeColor
        Get
            Return Label.ForeColor
        End Get
        Set(ByVal newForeColor As System.Drawing.Color)
            Label.ForeColor = newForeColor
        End Set
    End Property


    Public Property CaptionAlign() As System.Drawing.ContentAlignment Implements Interfaces.ICaptionedControl.CaptionAlign
        Get
            Return Label.TextAlign
        End Get
        Set(ByVal alignment As System.Drawing.ContentAlignment)
            Label.TextAlign = alignment
        End Set
    End Property


#End Region

End Class
