Option Explicit On
Option Strict On

Imports System.Net
Imports BrimeDor.Office.Client.Utils

Namespace Security

  ''' <summary>
  ''' Signs users in on the server and keeps the signed-in users of this session by user name.
  ''' The server's challenge tells the authentication mode; the user's credential must then open
  ''' the server's home page.
  ''' </summary>
  Public NotInheritable Class UserManager

    Private Const SIGNIN_PAGE As String = "docs/Home.aspx"
    Private Shared ReadOnly _users As New Dictionary(Of String, User)(StringComparer.OrdinalIgnoreCase)

    Private Sub New()
    End Sub

    ''' <summary>Signs in a known user again; False when the server refuses the stored credential.</summary>
    Public Shared Function AuthenticateUser(ByVal url As String, ByVal user As User) As Boolean
      Try
        SignIn(url, user)
      Catch ex As InvalidUsernameOrPasswordException
        Return False
      End Try
      _users(user.UserName) = user
      Return True
    End Function

    ''' <summary>
    ''' Signs in with a user name ("domain\name" or "name") and password. Throws
    ''' InvalidUsernameOrPasswordException when the server refuses them and
    ''' InvalidWebSiteException when url is not a server that answers.
    ''' </summary>
    Public Shared Function AuthenticateUser(ByVal url As String, ByVal userName As String, ByVal password As String) As Boolean
      Dim user As New User(userName, password)
      SignIn(url, user)
      _users(user.UserName) = user
      Return True
    End Function

    Public Shared Function GetUser(ByVal userName As String) As User
      Dim user As User = Nothing
      _users.TryGetValue(PlainName(userName), user)
      Return user
    End Function

    Public Shared Sub ResetUser(ByVal userName As String)
      Dim user As User = GetUser(userName)
      If user IsNot Nothing Then
        user.IsAuthenticated = False
        _users.Remove(user.UserName)
      End If
    End Sub

    Private Shared Function PlainName(ByVal userName As String) As String
      If userName Is Nothing Then Return String.Empty
      Return userName.Substring(userName.LastIndexOf("\") + 1)
    End Function

    Private Shared Sub SignIn(ByVal url As String, ByVal user As User)
      user.IsAuthenticated = False
      Dim page As String = url & If(url.EndsWith("/"), "", "/") & SIGNIN_PAGE
      Dim mode As AuthenticationType = ChallengeMode(url, page)
      Try
        WebUtil.CreateRequest(page, user, mode).GetResponse().Close()
      Catch ex As WebException When StatusOf(ex) = HttpStatusCode.Unauthorized
        Throw New InvalidUsernameOrPasswordException()
      Catch ex As WebException
        Throw New InvalidWebSiteException(url, ex.Message)
      End Try
      user.IsAuthenticated = True
      If ApplicationContext.Current IsNot Nothing Then ApplicationContext.Current.AuthenticationMode = mode
    End Sub

    ''' <summary>The mode that the server asks for when the page is requested without a credential.</summary>
    Private Shared Function ChallengeMode(ByVal url As String, ByVal page As String) As AuthenticationType
      Try
        WebUtil.CreateRequest(page, Nothing, AuthenticationType.Windows).GetResponse().Close()
        Return AuthenticationType.Windows
      Catch ex As UriFormatException
        Throw New InvalidWebSiteException(url, ex.Message)
      Catch ex As WebException When StatusOf(ex) = HttpStatusCode.Unauthorized
        Dim challenge As String = ex.Response.Headers(HttpResponseHeader.WwwAuthenticate)
        If challenge Is Nothing Then Throw New InvalidAuthenticationProtocolException()
        If challenge.StartsWith("Basic", StringComparison.OrdinalIgnoreCase) Then Return AuthenticationType.Basic
        If challenge.StartsWith("NTLM", StringComparison.OrdinalIgnoreCase) OrElse challenge.StartsWith("Negotiate", StringComparison.OrdinalIgnoreCase) Then Return AuthenticationType.Windows
        Throw New InvalidAuthenticationProtocolException()
      Catch ex As WebException
        Throw New InvalidWebSiteException(url, ex.Message)
      End Try
    End Function

    Private Shared Function StatusOf(ByVal ex As WebException) As HttpStatusCode
      Dim response As HttpWebResponse = TryCast(ex.Response, HttpWebResponse)
      If response Is Nothing Then Return 0
      Return response.StatusCode
    End Function

  End Class

End Namespace
