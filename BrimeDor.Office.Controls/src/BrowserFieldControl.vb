' Provides a lookup field made of a caption label, a text box, a browse button and a shortened
' description label, bound to data through Text, Description, Code and ExtraCode. A button click
' first lets ButtonClick handlers add parameters or take over the click. Otherwise it calls
' BrowseFieldControl.Browse with BrowseUrl, Entity and the collected parameters, then copies the
' chosen ID, description, code and values back through SetBrowseFieldValues. Each value setter
' pushes its value to a matching data binding, and Text and Description also refresh the child
' controls through SetValuesToControls according to BrowserFieldLayout. After value changes, when
' focus leaves the text box and on load, ShowFieldMandatory checks MandatoryConditionFulfilled and
' marks the text box or the button through the configured error providers.
Imports System.ComponentModel

Public Class BrowserFieldControl
    Implements Interfaces.IDataBoundControl, Interfaces.IMandatoryControl, Interfaces.ICaptionedControl

#Region "private var"
    ''' <summary>
    ''' Passed ByRef to ButtonClick handlers; True stops Button_Click from opening the browser.
    ''' Because it is a field, a value a handler sets stays in force for later clicks until a
    ''' handler sets it back.
    ''' </summary>
    Private _getEventOnControl As Boolean
    Private _descriptionControl As Control
    Private _entity As StandardBrowser
    Private _browseUrl As String
    Private _id As String
    Private _text As String
    Private _description As String
    Private _code As String
    Private _extraCode As ArrayList
    ''' <summary>
    ''' Parameter strings that are joined with "%" for the next browse. Button_Click empties the
    ''' list after every click, so it must be refilled before each browse, for example from a
    ''' ButtonClick handler.
    ''' </summary>
    Private _paramBrowser As New ArrayList
    Private _paramControlIdBrowser As New ArrayList
    Private _paramControlIdKey As String
    ''' <summary>
    ''' Sent as the second browse parameter only when it is non-empty; Button_Click does not consult
    ''' UseParamExtra.
    ''' </summary>
    Private _paramExtra As String
    Private _useParamExtra As Boolean
    Private _readOnly As Boolean = False
    ''' <summary>
    ''' The layout decides which panels show, which value the text box holds and which child carries
    ''' the mandatory marker.
    ''' </summary>
    Private _browserFieldLayout As BrowserFieldLayout = BrowserFieldLayout.TextBoxButtonDescription
#End Region

#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The bitmap's top-left pixel colour is taken as its background and made transparent
        ' before the bitmap is stored under the key the button uses.
        Dim ImageBrowser As New ImageList
        Dim bmpBrowser = My.Resources.ResourceShare.BrowserSmall
        bmpBrowser.MakeTransparent(bmpBrowser.GetPixel(0, 0))
        ImageBrowser.Images.Add("browser", bmpBrowser)
        Button.ImageList = ImageBrowser
        Button.ImageKey = "browser"
        ' Created here so DataPropertyAndFieldList is not Nothing on a new control unless a caller
        ' assigns Nothing.
        _dataPropertyAndFieldList = New Dictionary(Of String, String)


        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Public Sub New(ByVal ParamUrl As String, ByVal ParamEntity As StandardBrowser)
        ' Chains to the default constructor so the button image and dictionary exist before the
        ' URL and entity are stored.
        Me.New()
        Me._browseUrl = ParamUrl
        Me._entity = ParamEntity
    End Sub
#End Region

    Public Property Entity As StandardBrowser
        Get
            Return Me._entity
        End Get
        Set(ByVal value As StandardBrowser)
            Me._entity = value
        End Set
    End Property

    Public Property BrowseUrl As String
        Get
            Return Me._browseUrl
        End Get
        Set(ByVal value As String)
            Me._browseUrl = value
        End Set
    End Property

    Public Property ID As String
        Get
            Return Me._id
        End Get
        Set(ByVal value As String)
            Me._id = value
            ' The text box and the control itself take the ID as their Name ("" for Nothing, as
            ' .NET reads it; Mono keeps Nothing, which Controls.Find cannot compare).
            Me.TextBox.Name = If(value, "")
            Me.Name = If(value, "")
            ' _caption starts as "Label", so the ID becomes the caption only after Caption has
            ' been set to Nothing.
            If Me._caption Is Nothing Then
                Me.Caption = value
            End If
        End Set
    End Property

    Public Overrides Property Text As String
        Get
            Return Me._text
        End Get
        Set(ByVal value As String)
            Me._text = value
            ' Pushes the new value to the bound data source at once rather than waiting for
            ' validation. Description, Code and ExtraCode do the same.
            If Me.DataBindings("Text") IsNot Nothing Then
                Me.DataBindings("Text").WriteValue()
            End If
            ' In DescriptionButton layout this writes Description into the text box, whose
            ' TextChanged handler sets Text again. So in that layout a new Text value is replaced
            ' by Description whenever the text box did not already hold it.
            SetValuesToControls()
        End Set
    End Property

    ''' <summary>Mono cannot create a window whose caption is Nothing, as Text is until it is set; .NET reads it as "".</summary>
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim params As CreateParams = MyBase.CreateParams
            params.Caption = If(params.Caption, "")
            Return params
        End Get
    End Property

    Public Property Description As String
        Get
            Return Me._description
        End Get
        Set(ByVal value As String)
            Me._description = value
            If Me.DataBindings("Description") IsNot Nothing Then
                Me.DataBindings("Description").WriteValue()
            End If
            SetValuesToControls()
        End Set
    End Property

    Public Property Code As String
        Get
            Return Me._code
        End Get
        Set(ByVal value As String)

            ' Code is shown in no child control, so unlike Text and Description its setter does
            ' not call SetValuesToControls.
            Me._code = value
            If Me.DataBindings("Code") IsNot Nothing Then
                Me.DataBindings("Code").WriteValue()
            End If
        End Set
    End Property

    Public Property ExtraCode As ArrayList
        Get
            Return Me._extraCode
        End Get
        Set(ByVal value As ArrayList)
            Me._extraCode = value
            If Me.DataBindings("ExtraCode") IsNot Nothing Then
                Me.DataBindings("ExtraCode").WriteValue()
            End If
        End Set
    End Property

    Public Property ParamBrowser As ArrayList
        Get
            Return Me._paramBrowser
        End Get
        Set(ByVal value As ArrayList)
            Me._paramBrowser = value
        End Set
    End Property

    Public Property ParamControlIdBrowser As ArrayList
        Get
            Return Me._paramControlIdBrowser
        End Get
        Set(ByVal value As ArrayList)
            Me._paramControlIdBrowser = value
        End Set
    End Property

    Public Property ParamControlIdKey As String
        Get
            Return Me._paramControlIdKey
        End Get
        Set(ByVal value As String)
            Me._paramControlIdKey = value
        End Set
    End Property

    Public Property ParamExtra As String
        Get
            Return Me._paramExtra
        End Get
        Set(ByVal value As String)
            Me._paramExtra = value
        End Set
    End Property

    Public Property UseParamExtra As Boolean
        Get
            Return Me._useParamExtra
        End Get
        Set(ByVal value As Boolean)
            Me._useParamExtra = value
        End Set
    End Property

    <DefaultValue("False")> <Category("Behavior")> <Description("Indicates whether the text and button control is enable/disable")> Public Property [ReadOnly] As Boolean
        Get
            Return Me._readOnly
        End Get
        Set(ByVal value As Boolean)
            ' The text box stays selectable but cannot be edited, and the browse button is
            ' disabled, so no new value can be picked.
            Me._readOnly = value
            Me.TextBox.ReadOnly = Me._readOnly
            Me.Button.Enabled = Not Me._readOnly
        End Set
    End Property

    <DefaultValue(GetType(BrowserFieldLayout), "TextBoxButtonDescription")> <Category("Behavior")> <Description("Controls layout")> Public Property BrowserFieldLayout As BrowserFieldLayout
        Get
            Return Me._browserFieldLayout
        End Get
        Set(ByVal value As BrowserFieldLayout)
            Me._browserFieldLayout = value
            SetBrowserFieldLayout()
        End Set
    End Property

    Public Property TextBoxWidth As Integer
        Get
            Return Me.TextBox.Width
        End Get
        Set(ByVal width As Integer)
            Me.TextBox.Width = width
        End Set
    End Property

    ''' <summary>
    ''' This width is the limit LabelDesc_TextChanged uses when it shortens the description with an
    ''' ellipsis; 0 turns shortening off.
    ''' </summary>
    Public Property DescriptionBoxWidth As Integer
        Get
            Return Me.LabelDesc.Width
        End Get
        Set(ByVal width As Integer)
            Me.LabelDesc.Width = width
        End Set
    End Property

#Region "Event"
    Public Event BrowserField_OnChangeAfter(ByVal Sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised first in Button_Click. A handler may add entries to ParamBrowser before they are
    ''' joined, or set GetEventControl to True to handle the browse itself.
    ''' </summary>
    Public Event ButtonClick(ByVal Sender As Object, ByVal e As EventArgs, ByRef GetEventControl As Boolean)
    ''' <summary>
    ''' Raised at most once per SetBrowseFieldValues call, when at least one value counted as
    ''' changed.
    ''' </summary>
    Public Event ValuesChanged(ByVal Sender As Object, ByVal e As EventArgs)

    Protected Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button.Click
        ' The control stays disabled while handlers and the browse run, which blocks repeated
        ' clicks; each exit path re-enables it.
        Me.Enabled = False
        RaiseEvent ButtonClick(Me, e, _getEventOnControl)
        Dim Parameters As String = Nothing
        Dim Para(1) As String
        Dim ParamBrowserTemp As String
        ' Each parameter is followed by "%", so entries "A" and "B" give "A%B%". With no entries,
        ' Parameters stays Nothing.
        For Each ParamBrowserTemp In _paramBrowser
            Parameters += ParamBrowserTemp + "%"
        Next
        Para(0) = Parameters
        ' Para(1) stays Nothing unless ParamExtra has text.
        If _paramExtra IsNot Nothing AndAlso _paramExtra.Length > 0 Then
            Para(1) = _paramExtra
        End If
        ' The list is emptied before the URL check, so the parameters are dropped even when no
        ' browse follows.
        _paramBrowser.Clear()
        If Not _getEventOnControl AndAlso BrowseUrl IsNot Nothing Then
            ' A BrowseUrl that Uri cannot parse, such as a relative path, ends the click quietly:
            ' the control is re-enabled and BrowserField_OnChangeAfter is not raised.
            Try
                Dim uri As New Uri(BrowseUrl)
            Catch ex As Exception
                Me.Enabled = True
                Return
            End Try

            ' Mandatory is copied into BrowseFieldControl.NoClear before each browse.
            BrowseFieldControl.NoClear = Mandatory
            BrowseFieldControl.Browse(BrowseUrl, Entity, Para)
            ' A cancelled browse leaves the current values as they are. Otherwise the chosen ID
            ' becomes Text, and the description, code and values follow through
            ' SetBrowseFieldValues.
            If Not BrowseFieldControl.IsCanceled Then
                SetBrowseFieldValues(BrowseFieldControl.Value.ID, BrowseFieldControl.Value.Description, BrowseFieldControl.Value.Code, BrowseFieldControl.Value.Values)
            End If
            Me.Refresh()
            Me.Focus()
        End If
        ' Raised after the built-in browse, after a cancelled one and after a click a handler took
        ' over.
        RaiseEvent BrowserField_OnChangeAfter(Me, e)
        Me.Enabled = True
    End Sub

    Private Sub BrowseTextChange(sender As System.Object, e As System.EventArgs) Handles TextBox.TextChanged
        ' Typing copies the text box into Text, which also writes the Text binding and re-runs
        ' SetValuesToControls.
        Me.Text = TryCast(sender, System.Windows.Forms.TextBox).Text
    End Sub

    Private Sub BrowseFieldLeave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox.Leave
        ' Re-evaluates the mandatory marker when focus leaves the text box; the Load handler below
        ' does the same once the control loads.
        ShowFieldMandatory()
    End Sub

    Private Sub BrowseFieldControlLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ShowFieldMandatory()
    End Sub

    Private Sub ResizeControl(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlDescription.Resize, pnlLabel.Resize, pnlBrowseControl.Resize, pnlButton.Resize, pnlTextBox.Resize
    End Sub

    Private Sub LabelDesc_TextChanged(sender As Object, e As EventArgs) Handles LabelDesc.TextChanged
        ' The tooltip carries the full Description, because the label text may be shortened below.
        ToolTip1.SetToolTip(LabelDesc, Me.Description) ' Added for ESM-62064

        ' Characters are dropped from the end one at a time, measuring the text plus "...", until
        ' it fits within the width less 4 pixels. Example: a 100-pixel label with text measuring
        ' 130 is trimmed until text plus "..." measures at most 96.
        If Me.DescriptionBoxWidth <> 0 Then
            Using gr = Me.CreateGraphics
                Dim str = LabelDesc.Text
                Dim len = CInt(gr.MeasureString(str, LabelDesc.Font).Width)
                If len > Me.DescriptionBoxWidth - 4 Then

                    While len > Me.DescriptionBoxWidth - 4 AndAlso str.Length > 0
                        str = str.Substring(0, str.Length - 1)
                        len = CInt(gr.MeasureString(str + "...", LabelDesc.Font).Width)
                    End While
                    ' Setting the label text re-enters this handler. The result then either fits
                    ' or shrinks again to "...", which sets the same text and raises no further
                    ' change.
                    LabelDesc.Text = str + "..."
                End If
            End Using
        End If
    End Sub

#End Region

#Region "Method"
    ''' <summary>
    ''' The defaults let a call without arguments clear the field. VB string comparison treats
    ''' Nothing and "" as equal, so a switch between them is not counted as a change.
    ''' </summary>
    Public Sub SetBrowseFieldValues(Optional ByVal text As String = "", Optional ByVal description As String = "", Optional ByVal code As String = "", Optional ByVal extraCode As ArrayList = Nothing)
        Dim valuesHaveChanged As Boolean = False

        If Me.Text <> text Then
            Me.Text = text
            If Me.DataBindings("Text") IsNot Nothing Then
                Me.DataBindings("Text").WriteValue()
            End If
            valuesHaveChanged = True
        End If

        If Me.Description <> description Then
            Me.Description = description
            If Me.DataBindings("Description") IsNot Nothing Then
                Me.DataBindings("Description").WriteValue()
            End If
            valuesHaveChanged = True
        End If

        If Me.Code <> code Then
            Me.Code = code
            If Me.DataBindings("Code") IsNot Nothing Then
                Me.DataBindings("Code").WriteValue()
            End If
            valuesHaveChanged = True
        End If

        ' ExtraCode is not compared: whenever the old or the new list is non-Nothing, it is
        ' replaced and counted as a change.
        If Me.ExtraCode IsNot Nothing OrElse extraCode IsNot Nothing Then
            Me.ExtraCode = extraCode
            valuesHaveChanged = True
        End If

        If valuesHaveChanged Then
            RaiseEvent ValuesChanged(Me, New EventArgs)
        End If
        ' The marker is refreshed even when nothing changed.
        Me.ShowFieldMandatory()
    End Sub

    ''' <summary>
    ''' In DescriptionButton the hidden text box holds Description instead of Text. LabelDesc shows
    ''' Description in every layout.
    ''' </summary>
    Private Sub SetValuesToControls()
        Select Case _browserFieldLayout
            Case BrowserFieldLayout.TextBoxButtonDescription, BrowserFieldLayout.ButtonDescription
                Me.TextBox.Text = Me.Text
                Me.LabelDesc.Text = Me.Description
            Case BrowserFieldLayout.DescriptionButton
                Me.TextBox.Text = Me.Description
                Me.LabelDesc.Text = Me.Description
        End Select
    End Sub

    ''' <summary>
    ''' TextBoxButtonDescription shows the text box and pads the button 7 pixels on the left. The
    ''' other two layouts hide the text box and pad the button by 14. The description panel is
    ''' visible in all three.
    ''' </summary>
    Private Sub SetBrowserFieldLayout()
        Select Case _browserFieldLayout
            Case BrowserFieldLayout.TextBoxButtonDescription
                Me.pnlTextBox.Visible = True
                Me.pnlDescription.Visible = True
                Me.pnlButton.Padding = New Padding(7, 0, 0, 0)
            Case BrowserFieldLayout.DescriptionButton
                Me.pnlTextBox.Visible = False
                Me.pnlDescription.Visible = True
                Me.pnlButton.Padding = New Padding(14, 0, 0, 0)
            Case BrowserFieldLayout.ButtonDescription
                Me.pnlTextBox.Visible = False
                Me.pnlDescription.Visible = True
                Me.pnlButton.Padding = New Padding(14, 0, 0, 0)
        End Select
        ' The caption panel follows ShowCaption only here; the ShowCaption setter changes only the
        ' label's visibility.
        pnlLabel.Visible = _showCaption
        Me.Invalidate()
    End Sub

#End Region

#Region "IDataBoundControls"

    Private _dataPropertyAndFieldList As Dictionary(Of String, String)
    ''' <summary>
    ''' The setter stores the caller's dictionary itself, so later changes to it by the caller are
    ''' seen here.
    ''' </summary>
    Public Property DataPropertyAndFieldList As Dictionary(Of String, String) Implements Interfaces.IDataBoundControl.DataPropertyAndFieldList
        Get
            Return Me._dataPropertyAndFieldList
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            Me._dataPropertyAndFieldList = value
        End Set
    End Property

#End Region

#Region "Mandatory Methods"

    Private _mandatory As Boolean
    ''' <summary>
    ''' The setter refreshes the marker at once, so toggling Mandatory shows without a focus change.
    ''' </summary>
    Public Property Mandatory As Boolean Implements Interfaces.IMandatoryControl.Mandatory
        Get
            Return Me._mandatory
        End Get
        Set(ByVal value As Boolean)
            Me._mandatory = value
            Me.ShowFieldMandatory()
        End Set
    End Property
    Private _originalMandatoryState As Boolean
    ''' <summary>
    ''' Within this class, only ResetMandatoryState reads this value, to restore Mandatory.
    ''' </summary>
    Public Property OriginalMandatoryState As Boolean Implements Interfaces.IMandatoryControl.OriginalMandatoryState
        Get
            Return Me._originalMandatoryState
        End Get
        Set(ByVal value As Boolean)
            Me._originalMandatoryState = value
        End Set
    End Property
    Private _mandatoryMessage As String
    Public Property MandatoryMessage As String Implements Interfaces.IMandatoryControl.MandatoryMessage
        Get
            Return Me._mandatoryMessage
        End Get
        Set(ByVal value As String)
            Me._mandatoryMessage = value
        End Set
    End Property
    Private _mandatoryProvider As MandatoryProvider
    ''' <summary>
    ''' Because of DirectCast, assigning an ErrorProvider that is not a MandatoryProvider throws
    ''' InvalidCastException; Nothing is accepted.
    ''' </summary>
    Public Property MandatoryProvider As System.Windows.Forms.ErrorProvider Implements Interfaces.IMandatoryControl.MandatoryProvider
        Get
            Return Me._mandatoryProvider
        End Get
        Set(ByVal value As System.Windows.Forms.ErrorProvider)
            Me._mandatoryProvider = DirectCast(value, MandatoryProvider)
        End Set
    End Property
    Private _alternateMandatoryProvider As MandatoryProvider
    Public Property AlternateMandatoryProvider As System.Windows.Forms.ErrorProvider Implements Interfaces.IMandatoryControl.AlternateMandatoryProvider
        Get
            Return Me._alternateMandatoryProvider
        End Get
        Set(ByVal value As System.Windows.Forms.ErrorProvider)
            Me._alternateMandatoryProvider = DirectCast(value, MandatoryProvider)
        End Set
    End Property

    ''' <summary>
    ''' Always show the mandatory icon
    ''' </summary>
    Private _alwaysShowMandatoryIcon As Boolean
    Public Property AlwaysShowMandatoryIcon As Boolean Implements Interfaces.IMandatoryControl.AlwaysShowMandatoryIcon
        Get
            Return Me._alwaysShowMandatoryIcon
        End Get
        Set(ByVal value As Boolean)
            Me._alwaysShowMandatoryIcon = value
        End Set
    End Property

    ''' <summary>
    ''' Is an additional mandatory provider used to show the mandatory icon
    ''' </summary>
    Private _useAlternateMandatoryProvider As Boolean
    Public Property UseAlternateMandatoryProvider As Boolean Implements Interfaces.IMandatoryControl.UseAlternateMandatoryProvider
        Get
            Return Me._useAlternateMandatoryProvider
        End Get
        Set(ByVal value As Boolean)
            Me._useAlternateMandatoryProvider = value
        End Set
    End Property


    ''' <summary>
    ''' A passed errorProvider takes precedence: it gets errorMessage while the condition fails and
    ''' an empty message once it holds. Otherwise, with MandatoryProvider set, the main provider
    ''' carries MandatoryMessage while the field is unfilled and is cleared once it is filled. When
    ''' AlwaysShowMandatoryIcon and UseAlternateMandatoryProvider are on and an alternate provider
    ''' exists, the alternate gets the opposite, so it carries the message once the field is filled.
    ''' With neither provider, nothing is marked.
    ''' </summary>
    Private Sub ShowFieldMandatory(Optional ByRef errorProvider As System.Windows.Forms.ErrorProvider = Nothing, Optional ByVal errorMessage As String = "") Implements Interfaces.IMandatoryControl.ShowFieldMandatory
        Dim mandatoryControl = GetMandatoryControl()
        If Not MandatoryConditionFulfilled() Then
            If errorProvider IsNot Nothing Then
                errorProvider.SetError(mandatoryControl, errorMessage)
            ElseIf _mandatoryProvider IsNot Nothing Then
                If _alwaysShowMandatoryIcon AndAlso _useAlternateMandatoryProvider AndAlso _alternateMandatoryProvider IsNot Nothing Then
                    _alternateMandatoryProvider.SetMandatory(mandatoryControl, String.Empty)
                End If

                _mandatoryProvider.SetMandatory(mandatoryControl, _mandatoryMessage)
            End If
        ElseIf errorProvider IsNot Nothing Then
            errorProvider.SetError(mandatoryControl, String.Empty)
        ElseIf _mandatoryProvider IsNot Nothing Then
            If _alwaysShowMandatoryIcon AndAlso _useAlternateMandatoryProvider AndAlso _alternateMandatoryProvider IsNot Nothing Then
                _alternateMandatoryProvider.SetMandatory(mandatoryControl, _mandatoryMessage)
            End If

            _mandatoryProvider.SetMandatory(mandatoryControl, String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Gets the control on which the error icon must be displayed
    ''' </summary>
    Private Function GetMandatoryControl() As Control
        ' In ButtonDescription and DescriptionButton the text box is hidden, so the marker goes on
        ' the button.
        Select Case _browserFieldLayout
            Case BrowserFieldLayout.ButtonDescription, BrowserFieldLayout.DescriptionButton
                Return Button
            Case Else
                Return TextBox
        End Select
    End Function

    ''' <summary>
    ''' Checks the text box rather than Text, so in DescriptionButton layout it tests the
    ''' Description placed there. A mandatory field fails when that text is empty, is "0" or "1"
    ''' with no description after trimming, or equals the empty Guid string. Example: text " 0 "
    ''' with description "  " fails, while "0" with "Main" passes. Text of only spaces passes,
    ''' because emptiness is checked before trimming. Non-mandatory fields always pass.
    ''' </summary>
    Public Function MandatoryConditionFulfilled() As Boolean Implements Interfaces.IMandatoryControl.MandatoryConditionFulfilled
        If _mandatory Then
            Dim tempText = TextBox.Text
            Dim tempDescription = Description
            If String.IsNullOrEmpty(tempText) Then
                Return False
            End If
            If Not String.IsNullOrEmpty(tempText) Then tempText = tempText.Trim()
            If Not String.IsNullOrEmpty(tempDescription) Then tempDescription = tempDescription.Trim()

            If tempText.Equals("0") AndAlso String.IsNullOrEmpty(tempDescription) Then
                Return False
            End If
            If tempText.Equals("1") AndAlso String.IsNullOrEmpty(tempDescription) Then
                Return False
            End If
            If tempText = Guid.Empty.ToString() Then
                Return False
            End If
        End If

        Return True
    End Function

    Public Sub ResetMandatoryState() Implements Interfaces.IMandatoryControl.ResetMandatoryState
        ' Goes through the Mandatory setter so the marker is redrawn for the restored state.
        Me.Mandatory = Me.OriginalMandatoryState
    End Sub

#End Region

    Private _caption As String = "Label"

    <Description("The caption associated with the control")> <Category("Appearance")> <DefaultValue("Label")> Public Property Caption As String Implements Interfaces.ICaptionedControl.Caption
        Get
            Return Me._caption
        End Get
        Set(ByVal value As String)
            Me._caption = value
            Me.Label.Text = Me._caption
        End Set
    End Property

    Private _showCaption As Boolean = True

    <Description("Show or hide the caption")> <Category("Appearance")> <DefaultValue("True")> Public Property ShowCaption As Boolean Implements Interfaces.ICaptionedControl.ShowCaption
        Get
            Return Me._showCaption
        End Get
        Set(ByVal value As Boolean)
            Me._showCaption = value
            Me.Label.Visible = Me._showCaption
        End Set
    End Property

    ''' <summary>
    ''' The caption appearance properties read and write the label directly and keep no state of
    ''' their own.
    ''' </summary>
    <Description("The font used to display caption")> <DefaultValue("Microsoft Sans Serif, 8.25pt")> <Category("Appearance")> Public Property CaptionFont As System.Drawing.Font Implements Interfaces.ICaptionedControl.CaptionFont
        Get
            Return Me.Label.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            Me.Label.Font = value
        End Set
    End Property

    <Description("The foreground color, which is used to display caption")> <DefaultValue(GetType(SystemColors), "ControlText")> <Category("Appearance")> Public Property CaptionForeColor As System.Drawing.Color Implements Interfaces.ICaptionedControl.CaptionForeColor
        Get
            Return Me.Label.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.Label.ForeColor = value
        End Set
    End Property

    <Description("Determines the position of the caption in the label")> <DefaultValue(GetType(ContentAlignment), "MiddleLeft")> <Category("Appearance")> Public Property CaptionAlign As System.Drawing.ContentAlignment Implements Interfaces.ICaptionedControl.CaptionAlign
        Get
            Return Me.Label.TextAlign
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            Me.Label.TextAlign = value
        End Set
    End Property
End Class
