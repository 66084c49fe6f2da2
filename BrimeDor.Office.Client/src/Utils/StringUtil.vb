Option Explicit On
Option Strict On

Imports System.Text.RegularExpressions

Namespace Utils

  Public NotInheritable Class StringUtil

    Private Sub New()
    End Sub

    ''' <summary>True for an absolute http or https address.</summary>
    Public Shared Function IsValidURL(ByVal url As String) As Boolean
      Dim uri As Uri = Nothing
      Return Not String.IsNullOrEmpty(url) AndAlso Uri.TryCreate(url, UriKind.Absolute, uri) AndAlso
        (uri.Scheme = Uri.UriSchemeHttp OrElse uri.Scheme = Uri.UriSchemeHttps)
    End Function

    ''' <summary>
    ''' The number that people read for a document or request: its digits without leading zeros,
    ''' "000123" gives "123". Text without digits comes back unchanged.
    ''' </summary>
    Public Shared Function FormatHumanID(ByVal id As String) As String
      Dim number As Integer = ParseHumanID(id)
      If number = 0 Then Return id
      Return number.ToString()
    End Function

    ''' <summary>The number held in a human ID such as "000123" or "123"; 0 when there is none.</summary>
    Public Shared Function ParseHumanID(ByVal id As Object) As Integer
      Dim digits As String = Regex.Replace(If(id Is Nothing, "", id.ToString()), "[^0-9]", "")
      Dim number As Integer
      If digits.Length = 0 OrElse Not Integer.TryParse(digits, number) Then Return 0
      Return number
    End Function

    ''' <summary>
    ''' The bare address of an e-mail field: "Anna Smith &lt;anna@corp.com&gt;" and
    ''' "mailto:anna@corp.com" give "anna@corp.com"; the address is trimmed.
    ''' </summary>
    Public Shared Function ValidateEmailAddress(ByVal emailAddress As String) As String
      If emailAddress Is Nothing Then Return String.Empty
      Dim address As String = emailAddress.Trim()
      Dim bracket As Match = Regex.Match(address, "<([^>]+)>")
      If bracket.Success Then address = bracket.Groups(1).Value.Trim()
      If address.StartsWith("mailto:", StringComparison.OrdinalIgnoreCase) Then address = address.Substring(7)
      Return address
    End Function

    ''' <summary>True for an address of the form name@domain.tld.</summary>
    Public Shared Function CheckEmailAddress(ByVal emailAddress As String) As Boolean
      Return Not String.IsNullOrEmpty(emailAddress) AndAlso
        Regex.IsMatch(emailAddress, "^[^@\s<>]+@[^@\s<>]+\.[^@\s<>]+$")
    End Function

    Public Shared Function IsGUID(ByVal value As String) As Boolean
      Dim result As Guid
      Return Guid.TryParse(value, result)
    End Function

    Public Shared Function IsInteger(ByVal value As String) As Boolean
      Dim result As Integer
      Return Integer.TryParse(value, result)
    End Function

  End Class

End Namespace
