Option Explicit On
Option Strict On

Imports System.Drawing

Namespace Interfaces
''' <summary>
''' Represents the base interface for controls provided in the assembly. Classes implementing this interface should implement the properties provided in this interface.
''' </summary>
Public Interface ICaptionedControl
	''' <summary>
	''' Indicates if a caption is being display
	''' </summary>
	Property ShowCaption() As Boolean
	''' <summary>
	''' Gets or sets the caption of the field
	''' </summary>
	Property Caption() As String

	''' <summary>
	''' Gets or sets the font of the caption label
	''' </summary>
	Property CaptionFont() As Font

	''' <summary>
	''' Gets or sets the foreground color of the caption label
	''' </summary>
	Property CaptionForeColor() As Color

	''' <summary>
	''' Gets or sets the alignment of the caption label
	''' </summary>
	Property CaptionAlign() As ContentAlignment

End Interface
End Namespace
