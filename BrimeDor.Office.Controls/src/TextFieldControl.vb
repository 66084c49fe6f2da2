' A captioned text-entry user control that mirrors its inner TextBox into its own Text property
' and pushes edits through any "Text" data binding. It filters keystrokes according to ValidateAs
' and flags empty mandatory input through error providers. TextBox events drive the flow:
' TextChanged copies the text, writes the binding, raises TextFieldTextChanged and refreshes the
' mandatory marker, and Leave and Load also refresh that marker. Caption properties pass straight
' through to the Label, while the layout properties move pnlLabel and pnlTextBox. Mandatory state,
' messages and providers come through IMandatoryControl and are combined in ShowFieldMandatory.
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing

Imports BrimeDor.Office.Controls.Interfaces

Public Class TextFieldControl
	Inherits System.Windows.Forms.UserControl
	Implements IDataBoundControl, IMandatoryControl, ICaptionedControl

	' <summary>
	' Konstructor
	' </summary>
	Sub New()
		' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()

		' Created here so that DataPropertyAndFieldList is not Nothing unless a caller assigns
		' Nothing through its setter.
		_dataPropertyAndFieldList = New Dictionary(Of String, String)

		' Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.
		SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
	End Sub

	' <summary>
	' Control's ID property which performs unique row identifier
	' </summary>		
	Public Property [ID]() As String
		Get
			Return _ID
		End Get
		Set(ByVal value As String)
			_ID = value
			' Mono keeps a Name of Nothing, which Controls.Find cannot compare; .NET reads it as "".
			TextBox.Name = If(_ID, "")
			Me.Name = If(_ID, "")
			' The caption falls back to the ID only when _caption is Nothing. Because _caption
			' starts as "Label", that happens only after Caption has been set to Nothing.
			If (_caption Is Nothing) Then
				Caption = _ID
			End If

		End Set
	End Property
	Private _ID As String

	' <summary>
	' Control's text property
	' </summary>
	Overrides Property [Text]() As String
		Get
			Return _Text
		End Get
		Set(ByVal value As String)
			_Text = value
			' Assigning TextBox.Text raises TextChanged when the value differs, and
			' TextFieldChanged then calls this setter again with the same string. The second
			' TextBox assignment does not differ, so the cycle ends there.
			TextBox.Text = _Text

			' Pushes the new value to the data source at once instead of waiting for validation,
			' so the bound field follows every assignment.
			If (Not Me.DataBindings("Text") Is Nothing) Then
				Me.DataBindings("Text").WriteValue()
			End If
		End Set
	End Property
	Private _Text As String

	''' <summary>Mono cannot create a window whose caption is Nothing, as Text is until it is set; .NET reads it as "".</summary>
	Protected Overrides ReadOnly Property CreateParams As CreateParams
		Get
			Dim params As CreateParams = MyBase.CreateParams
			params.Caption = If(params.Caption, "")
			Return params
		End Get
	End Property



	' <summary>
	' Hide caption property
	' </summary>
	Property [HideCaption]() As Boolean
		Get
			Return pnlLabel.Visible
		End Get
		Set(ByVal value As Boolean)
			Me.ShowCaption = value
			pnlLabel.Visible = value
		End Set
	End Property

	' <summary>
	' Docking for textbox and label panels
	' </summary>	
	Private _DockPanels As Boolean = False
	Property DockPanels() As Boolean
		Get
			Return _DockPanels
		End Get
		Set(ByVal value As Boolean)
			_DockPanels = value
			' Docking both panels Left places them side by side against the left edge, so the
			' caption sits beside the text box. DockStyle.None returns them to their Location
			' values.
			If (_DockPanels = True) Then
				pnlLabel.Dock = DockStyle.Left
				pnlTextBox.Dock = DockStyle.Left

			Else
				pnlLabel.Dock = DockStyle.None
				pnlTextBox.Dock = DockStyle.None
			End If
		End Set
	End Property


	' <summary>
	' TextBox box field size property
	' </summary>
	Private _size As Integer = 0
	Property FieldSize() As Integer
		Get
			Return _size
		End Get
		Set(ByVal value As Integer)
			_size = value
			' Only the width changes and the TextBox keeps its current height; for example,
			' FieldSize = 50 gives a box 50 pixels wide.
			TextBox.Size = New Size(_size, TextBox.Height)
		End Set
	End Property


	' <summary>
	' Data entry read-only property
	' </summary>		
	Private _ReadOnly As Boolean
	Property [ReadOnly]() As Boolean
		Get
			Return _ReadOnly
		End Get
		Set(ByVal value As Boolean)
			_ReadOnly = value
			TextBox.ReadOnly = _ReadOnly
		End Set
	End Property


	Public Enum InputValidateAs
		' <summary>
		' Text
		' </summary>
		Text
		' <summary>
		' Integer
		' </summary>			
		[Integer]
		' <summary>
		' Number
		' </summary>			
		Number
		' <summary>
		' Time
		' </summary>
		Time
	End Enum


	' <summary>
	' 'Input validation type as property
	' </summary>
	Private _ValidateAs As InputValidateAs
	Public Property ValidateAs() As InputValidateAs
		Get
			Return _ValidateAs
		End Get
		Set(ByVal value As InputValidateAs)
			_ValidateAs = value
			' Time sets a five-character limit and an initial "00:00", which together fit an HH:MM
			' entry, and narrows the box to 50. Choosing another mode afterwards does not undo
			' these settings.
			If (_ValidateAs = InputValidateAs.Time) Then
				TextBox.MaxLength = 5
				TextBox.Text = "00:00"
				FieldSize = 50
			End If
		End Set
	End Property


	' <summary>
	' Show button flag
	' </summary>
	Private _ShowButton As Boolean = False
	Public Property ShowButton() As Boolean
		Get
			Return _ShowButton
		End Get
		Set(ByVal value As Boolean)
			_ShowButton = value
			Button.Visible = _ShowButton
		End Set
	End Property


	' <summary>
	' Set button icon
	' </summary>
	Public WriteOnly Property SetButtonIcon() As Image
		Set(ByVal value As Image)
			Button.Image = value
		End Set
	End Property


	' Maximum Text length for TextBox box
	Public Property TextFieldMaxLength() As Integer
		Get
			Return Me.TextBox.MaxLength
		End Get
		Set(ByVal value As Integer)
			Me.TextBox.MaxLength = value
		End Set
	End Property


	' Textbox TextChange event
	Public Delegate Sub TextFieldTextChangedDelegate(ByVal sender As Object, ByVal e As System.EventArgs)
	Public Event TextFieldTextChanged As TextFieldTextChangedDelegate

	Private Sub TextFieldChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.TextChanged
		Dim obj As TextBox = sender

		' Copying into Me.Text keeps _Text in step with what the user types; the Text setter also
		' writes the binding.
		Me.Text = obj.Text
		If (Not IsNothing(Me.DataBindings("Text"))) Then
			Me.DataBindings("Text").WriteValue()
		End If
		RaiseEvent TextFieldTextChanged(sender, e)
		' Evaluated on every change so that the mandatory marker follows the box as it is emptied
		' or filled.
		Me.ShowFieldMandatory(Nothing, "")
	End Sub

	Private Sub TextFieldLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.Leave
		Me.ShowFieldMandatory(Nothing, "")
	End Sub

	Private Sub TextFieldControlLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.ShowFieldMandatory(Nothing, "")
	End Sub

	Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox.KeyPress
		' Setting e.Handled to True drops the typed character. Text mode has no case here, so
		' every key passes in that mode.
		Select Case Me.ValidateAs
			Case InputValidateAs.[Integer]
				e.Handled = IntegerOnly(e.KeyChar, Me.TextBox)

			Case InputValidateAs.Number
				e.Handled = NumberOnly(e.KeyChar, Me.TextBox)

			Case InputValidateAs.Time
				e.Handled = DateOnly(e.KeyChar, Me.TextBox)
		End Select
	End Sub

	' Textbox Validated event
	Public Delegate Sub TextFieldTextValidatedDelegate(ByVal sender As Object, ByVal e As System.EventArgs)
	Public Event TextFieldTextValidated As TextFieldTextValidatedDelegate
	Private Sub TextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.Validated
		Dim isValid As Boolean = True

		If (Me.ValidateAs = InputValidateAs.Time) Then
			' Correct time:
			' Must be greater than equal to 5 digits
			If ((InStr(Me.TextBox.Text, ":") = 0 Or Me.TextBox.Text.Length < 5 Or Not IsDate(Me.TextBox.Text))) Then
				isValid = False
			End If
		End If

		' The event is raised whatever isValid holds, so subscribers must check the text
		' themselves.
		RaiseEvent TextFieldTextValidated(sender, e)
	End Sub


	Public Event ButtonClick(ByVal Sender As Object, ByVal e As System.EventArgs)
	Protected Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button.Click
		' Raised with the control itself as sender, so handlers see this TextFieldControl rather
		' than the inner Button.
		RaiseEvent ButtonClick(Me, e)
	End Sub

	' <summary>
	' Function to perform number only inputs
	' </summary>
	Private Function NumberOnly(ByVal pstrChar As Char, ByVal oTextBox As TextBox) As Boolean
		' Rejects a second decimal point. With text "1.5" and key ".", InStr returns 2, and True
		' And 2 is non-zero, so the key is handled and dropped.
		If ((Convert.ToString(pstrChar) = ".") And InStr(oTextBox.Text, ".")) Then Return True
		' Otherwise only a first ".", backspace or a character that IsNumeric accepts gets
		' through. For example, "7" makes IIf return False and is kept, while "a" makes it return
		' True and is dropped.
		Return (Not (Convert.ToString(pstrChar) = ".") _
			  And Not (CStr(pstrChar) = ChrW(Keys.Back)) _
			  AndAlso IIf(IsNumeric(pstrChar), False, True))
	End Function

	' <summary>
	' Function to perform integer only inputs
	' </summary>
	Private Function IntegerOnly(ByVal pstrChar As Char, ByVal oTextBox As TextBox) As Boolean
		' Only backspace and characters that IsNumeric accepts pass; any other key returns True
		' and is dropped.
		Return ((CStr(pstrChar) <> ChrW(Keys.Back)) _
			   AndAlso IIf(IsNumeric(pstrChar), False, True))
	End Function


	' <summary>
	' Function to perform time only inputs
	' </summary>
	Private Function DateOnly(ByVal pstrChar As Char, ByVal oTextBox As TextBox) As Boolean
		' Allows digits, backspace and ":" with no limit on how many colons appear or where. Only
		' the five-character MaxLength set for Time bounds the total length.
		Return Not (Convert.ToString(pstrChar) = ":") _
		 And Not (CStr(pstrChar) = ChrW(Keys.Back)) _
		 AndAlso IIf(IsNumeric(pstrChar), False, True)
	End Function

#Region "Captioned Control implementation"

	''' <summary>
	''' Held for IDataBoundControl callers; the control itself does not read this dictionary.
	''' </summary>
	Property DataPropertyAndFieldList() As Dictionary(Of String, String) Implements IDataBoundControl.DataPropertyAndFieldList
		Get
			Return _dataPropertyAndFieldList
		End Get
		Set(ByVal value As Dictionary(Of String, String))
			_dataPropertyAndFieldList = value
		End Set
	End Property
	Private _dataPropertyAndFieldList As Dictionary(Of String, String)


#End Region

#Region "Mandatory Control implementation"

	Property Mandatory() As Boolean Implements IMandatoryControl.Mandatory
		Get
			Return _mandatory
		End Get
		Set(ByVal value As Boolean)
			_mandatory = value
			' Refreshes the marker at once, so a change to Mandatory shows without waiting for the
			' next edit or focus change.
			Me.ShowFieldMandatory()
		End Set
	End Property
	Private _mandatory As Boolean

	Property OriginalMandatoryState() As Boolean Implements IMandatoryControl.OriginalMandatoryState
		Get
			Return _originalMandatoryState
		End Get
		Set(ByVal value As Boolean)
			_originalMandatoryState = value
		End Set
	End Property
	Private _originalMandatoryState As Boolean

	Sub ResetMandatoryState() Implements IMandatoryControl.ResetMandatoryState
		' Going through the Mandatory setter also redraws the marker for the restored state.
		Me.Mandatory = Me.OriginalMandatoryState
	End Sub

	Property MandatoryMessage() As String Implements IMandatoryControl.MandatoryMessage
		Get
			Return _mandatoryMessage
		End Get
		Set(ByVal value As String)
			_mandatoryMessage = value
		End Set
	End Property
	Private _mandatoryMessage As String

	Property MandatoryProvider() As System.Windows.Forms.ErrorProvider Implements IMandatoryControl.MandatoryProvider
		Get
			Return _mandatoryProvider
		End Get
		Set(ByVal value As System.Windows.Forms.ErrorProvider)
			_mandatoryProvider = value
		End Set
	End Property
	Private _mandatoryProvider As MandatoryProvider

	Property AlternateMandatoryProvider() As System.Windows.Forms.ErrorProvider Implements IMandatoryControl.AlternateMandatoryProvider
		Get
			Return _alternateMandatoryProvider
		End Get
		Set(ByVal value As System.Windows.Forms.ErrorProvider)
			_alternateMandatoryProvider = value
		End Set
	End Property
	Private _alternateMandatoryProvider As MandatoryProvider

	Private Sub ShowFieldMandatory(Optional ByRef errorProvider As System.Windows.Forms.ErrorProvider = Nothing, _
									  Optional ByVal errorMessage As String = "") _
	 Implements IMandatoryControl.ShowFieldMandatory

		' When input is missing and a provider is passed in, that provider takes the given
		' message. Otherwise the mandatory provider shows _mandatoryMessage, and when both
		' AlwaysShowMandatoryIcon and UseAlternateMandatoryProvider are set, the alternate
		' provider gets an empty message.
		If Not Me.MandatoryConditionFulfilled Then
			If (Not errorProvider Is Nothing) Then
				errorProvider.SetError(TextBox, errorMessage)
			Else
				If (Not _mandatoryProvider Is Nothing) Then
					If _alwaysShowMandatoryIcon Then
						If _useAlternateMandatoryProvider Then
							If (Not _alternateMandatoryProvider Is Nothing) Then
								_alternateMandatoryProvider.SetMandatory(TextBox, String.Empty)
							End If
						End If
					End If
					_mandatoryProvider.SetMandatory(TextBox, _mandatoryMessage)
				End If
			End If
		Else
			' Once the field is filled, the roles swap. The mandatory provider gets an empty
			' message and, under the same two flags, the alternate provider receives
			' _mandatoryMessage, so one provider carries the message in each state.
			If Not errorProvider Is Nothing Then
				errorProvider.SetError(TextBox, String.Empty)
			Else
				If (Not _mandatoryProvider Is Nothing) Then
					_mandatoryProvider.SetMandatory(TextBox, String.Empty)
					If _alwaysShowMandatoryIcon Then
						If _useAlternateMandatoryProvider Then
							If (Not _alternateMandatoryProvider Is Nothing) Then
								_alternateMandatoryProvider.SetMandatory(TextBox, _mandatoryMessage)
							End If
						End If
					End If
				End If
			End If
		End If
	End Sub

	Function MandatoryConditionFulfilled() As Boolean Implements IMandatoryControl.MandatoryConditionFulfilled
		' Non-mandatory fields always pass. A mandatory field passes for any non-empty text, so a
		' single space counts as filled.
		Return (Not Mandatory OrElse Not String.IsNullOrEmpty(Me.TextBox.Text))
	End Function

	Property AlwaysShowMandatoryIcon() As Boolean Implements IMandatoryControl.AlwaysShowMandatoryIcon
		Get
			Return _alwaysShowMandatoryIcon

		End Get
		Set(ByVal value As Boolean)
			_alwaysShowMandatoryIcon = value
		End Set
	End Property
	Private _alwaysShowMandatoryIcon As Boolean

	Property UseAlternateMandatoryProvider() As Boolean Implements IMandatoryControl.UseAlternateMandatoryProvider
		Get
			Return _useAlternateMandatoryProvider
		End Get
		Set(ByVal value As Boolean)
			_useAlternateMandatoryProvider = value
		End Set
	End Property
	Private _useAlternateMandatoryProvider As Boolean


#End Region

#Region "Captioned Control"

	''' <summary>
	''' The caption associated with the control
	''' </summary>
	<Category("Appearance")> _
	<Description("The caption associated with the control")> _
	<DefaultValue("Label")> _
	Public Property Caption() As String Implements ICaptionedControl.Caption
		Get
			Return _caption
		End Get
		Set(ByVal value As String)
			' The label text is replaced directly. A Nothing caption therefore leaves the label
			' blank and lets the ID setter supply the caption the next time the ID is set.
			_caption = value
			' hier label.text zetten
			Label.Text = _caption
		End Set
	End Property
	Private _caption As String = "Label"

	''' <summary>
	''' Show or hide the caption
	''' </summary>
	<Category("Appearance")> _
	<Description("Show or hide the caption")> _
	<DefaultValue("True")> _
	Public Property ShowCaption() As Boolean Implements ICaptionedControl.ShowCaption
		Get
			Return _showCaption
		End Get
		Set(ByVal value As Boolean)
			_showCaption = value
			' hier label visible
			Label.Visible = _showCaption
		End Set
	End Property
	Private _showCaption As Boolean = True

	<Category("Appearance")> _
	<Description("The font used to display caption")> _
	<DefaultValue("Microsoft Sans Serif, 8.25pt")> _
	Public Property CaptionFont() As Font Implements ICaptionedControl.CaptionFont
		Get
			' Font, colour and alignment have no backing fields; they read and write the Label
			' directly, so the label's own values apply until they are set.
			Return Label.Font
		End Get
		Set(ByVal value As Font)
			Label.Font = value
		End Set
	End Property

	<Category("Appearance")> _
	<Description("The foreground color, which is used to display caption")> _
	<DefaultValue(GetType(SystemColors), "ControlText")> _
	Public Property CaptionForeColor() As Color Implements ICaptionedControl.CaptionForeColor
		Get
			Return Label.ForeColor
		End Get
		Set(ByVal value As Color)
			Label.ForeColor = value
		End Set
	End Property


	<Category("Appearance")> _
	<Description("Determines the position of the caption in the label")> _
	<DefaultValue(GetType(ContentAlignment), "MiddleLeft")> _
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
