Imports Microsoft.Office.Tools

Imports BrimeDor.Office.Common

Namespace Exceptions

#Region " CancelMultipleSaveException "

	Public Class CancelMultipleSaveException : Inherits Exception
	End Class

#End Region

	Public Class SaveFaild_MandatoryAccountException
		Inherits Exception

		Public Sub New()
			' Localized through term 39222, with the English text as fallback.
			MyBase.New(OfficeCore.Term.String(39222, "Some of emails could not be saved because of mandatory account not fulfilled."))

		End Sub
	End Class

#Region " LoginException "

	''' <summary>
	''' An exception should be thrown only if a logon error is hit.
	''' Or other exceptions in the Addin
	''' </summary>
	Public Class LoginException
		Inherits Exception

		Private _code As LoginErrorType

		''' <summary>
		''' The Error code. 
		''' </summary>
		''' <returns>The code of Logon error.</returns>
		Public ReadOnly Property Code() As LoginErrorType
			Get
				Return _code
			End Get
		End Property

		''' <summary>
		''' No message is passed to the base, so Message is the default Exception text and callers
		''' must read Code.
		''' </summary>
		Public Sub New(ByVal code As LoginErrorType)
			_code = code
		End Sub

	End Class

#End Region

#Region " LoadFolderSettingException "

	Public Class LoadFolderSettingException
		Inherits Exception
	End Class

#End Region

End Namespace
