''' <summary>
''' Defines four exceptions that each override Message to return text held in a private field
''' instead of the base message. The web-site exception pairs a message with the offending URL and
''' appends that URL in parentheses. The rights exception accepts custom text but falls back to a
''' default. The other two always report fixed text.
''' </summary>
Public Class InvalidWebSiteException
  Inherits Exception

  Private _message As String
  Private _url As String

  ''' <summary>
  ''' Throws on construction, so callers must supply a URL.
  ''' </summary>
  Public Sub New()
    Throw New System.NotSupportedException
  End Sub

  Public Sub New(ByVal url As String)
    Me.New(url, "Invalid web site")
  End Sub

  Public Sub New(ByVal url As String, ByVal message As String)
    Me._url = url
    Me._message = message
  End Sub

  Public ReadOnly Property URL() As String
    Get
      Return Me._url
    End Get
  End Property

  Public Overrides ReadOnly Property Message() As String
    Get
      ' With URL "a" and the default text, this yields "Invalid web site (a)".
      Return Me._message & " (" & Me._url & ")"
    End Get
  End Property

End Class

Public Class InvalidUsernameOrPasswordException
  Inherits Exception

  Private _message As String = "Invalid username and password."

  Public Overrides ReadOnly Property Message() As String
    Get
      Return Me._message
    End Get
  End Property
End Class

Public Class InvalidAuthenticationProtocolException
  Inherits Exception

  Private _message As String = "Invalid authentication method. Currently only supports Windows authentication and Basic authentication. Please verify with your System Administrator."

  Public Overrides ReadOnly Property Message() As String
    Get
      Return Me._message
    End Get
  End Property
End Class

Public Class InsufficientRightsException
  Inherits Exception

  Private _message As String

  Public Sub New()
    Me._message = "Access denied."
  End Sub

  Public Sub New(ByVal message As String)
    ' Null or empty text falls back to the default.
    If String.IsNullOrEmpty(message) Then
      Me._message = "Access denied."
    Else
      Me._message = message
    End If
  End Sub

  Public Overrides ReadOnly Property Message() As String
    Get
      Return Me._message
    End Get
  End Property
End Class
