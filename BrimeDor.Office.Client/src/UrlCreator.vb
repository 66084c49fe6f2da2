Option Explicit On
Option Strict On

''' <summary>
''' Builds a server page address with its query: New UrlCreator("DocView.aspx"), Add("ID", 5)
''' gives "DocView.aspx?ID=5". Names and values are URL-encoded.
''' </summary>
Public Class UrlCreator

  Private ReadOnly _page As String
  Private ReadOnly _parameters As New List(Of String)

  Public Sub New(ByVal page As String)
    _page = page
  End Sub

  Public Sub Add(ByVal name As String, ByVal value As Object)
    _parameters.Add(URLEncode(name) & "=" & URLEncode(Convert.ToString(value, Global.System.Globalization.CultureInfo.InvariantCulture)))
  End Sub

  Public Shared Function URLEncode(ByVal text As String) As String
    Return Uri.EscapeDataString(If(text, String.Empty))
  End Function

  Public Overrides Function ToString() As String
    If _parameters.Count = 0 Then Return _page
    Return _page & "?" & String.Join("&", _parameters)
  End Function

End Class
