Option Explicit On
Option Strict On

Imports System.Windows.Forms

Namespace Interfaces
''' <summary>
''' Represents the base interface for mandatory field validation. Classes implementing this interface should implement the properties provided in this interface.
''' </summary>
Public Interface IMandatoryControl
	''' <summary>
	''' Gets/Sets the value which determines whether a field is mandatory.
	''' </summary>
	''' <value><c>True</c> if field is mandatory; otherwise, <c>False</c>.</value>
	''' <returns><c>True</c> if field is mandatory; otherwise, <c>False</c>.</returns>
	Property Mandatory() As Boolean

	''' <summary>
	''' Gets/Sets the value which determines the original value of the Mandatory property with respect to the state of the control. 
	''' </summary>
	''' <value><c>True</c> if field was originally mandatory; otherwise, <c>False</c>.</value>
	''' <returns><c>True</c> if field was originally mandatory; otherwise, <c>False</c>.</returns>
	Property OriginalMandatoryState() As Boolean

	''' <summary>
	''' Gets/Sets the value which is the corresponding <see cref="T:system.windows.forms.errorprovider">ErrorProvider</see> component of the Mandatory icon for the field.
	''' </summary>
	Property MandatoryProvider() As ErrorProvider

	''' <summary>
	''' Gets/Sets the value which is the corresponding <see cref="T:system.windows.forms.errorprovider">ErrorProvider</see> component of the Mandatory icon for the field.
	''' This should be used when <see cref="Mandatory" /> property is equal to False
	''' </summary>
	Property AlternateMandatoryProvider() As ErrorProvider

	''' <summary>
	''' Gets/Sets the one line error info message if entry is mandatory.
	''' </summary>
	Property MandatoryMessage() As String

	''' <summary>
	''' Gets/Sets the value which determines whether a field should always show the mandatory icon even if no entry is expected.
	''' </summary>
	Property AlwaysShowMandatoryIcon() As Boolean

	''' <summary>
	''' Gets/Sets the value which determines whether to use <see cref="T:system.windows.forms.errorprovider">ErrorProvider</see> component of the <see cref="AlternateMandatoryProvider" /> property for displaying mandatory icon.
	''' </summary>
	Property UseAlternateMandatoryProvider() As Boolean

	''' <summary>
	''' Displays the mandatory icon of a field when <see cref="Mandatory" /> property is <c>true</c>
	''' </summary>
	Sub ShowFieldMandatory(Optional ByRef errorProvider As ErrorProvider = Nothing, Optional ByVal errorMessage As String = "")

	''' <summary>
	''' Resets the value of the <see cref="Mandatory" /> property based on its original value.
	''' </summary>
	Sub ResetMandatoryState()

	''' <summary>
	''' Used to determine whether a field meets the condition if the field is mandatory
	''' </summary>
	''' <returns><c>True</c> if mandatory condition is fulfilled; otherwise, <c>False</c>.</returns>
	Function MandatoryConditionFulfilled() As Boolean
End Interface
End Namespace
