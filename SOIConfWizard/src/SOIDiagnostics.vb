Imports System.Net
Imports Microsoft.Win32
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Security
Imports BrimeDor.Office.Client.Utils

Namespace Global.Calvetro.SOI.Diag

    ''' <summary>
    ''' The wizard's checks of a server address and the user's credentials: the address's syntax
    ''' and reachability, the sign-in on the server, and what the client needs of the server and
    ''' of this machine (document structure, trusted site, no forms authentication).
    ''' </summary>
    Public Class SOIDiagnostics

        Public Enum ErrorID
            none
            Server
            Url
            InvalidSynergyUrl
            Credentials
            DomainName
        End Enum

        Private Const SIGNIN_PAGE As String = "docs/Home.aspx"
        Private Const AGM_PAGE As String = "docs/DocXMLWordMerge.aspx?Topic=AGMACTION"
        Private Const STRUCTURE_PAGE As String = "docs/XMLDownload.aspx?Topic=Documents&PN_1=Action&PV_1=11"
        Private Const REGKEY_SOA As String = "Software\Calvetro Software\SOA"
        Private Const REGKEY_ZONEMAP As String = "Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains"

        Private ReadOnly _url As String
        Private ReadOnly _login As String
        Private ReadOnly _password As String

        Public Property ErrorMessageID As ErrorID = ErrorID.none
        Public Property ExchangeServerVersion As String = String.Empty
        Public Property RequestTypeSetting As String = String.Empty

        ''' <summary>
        ''' The wizard passes the whole user-name text as domain when it holds no backslash; the
        ''' sign-in name is then the user name alone.
        ''' </summary>
        Public Sub New(ByVal url As String, ByVal user As String, ByVal password As String, ByVal domain As String)
            _url = If(url, String.Empty).Trim()
            If _url <> String.Empty AndAlso Not _url.EndsWith("/") Then _url &= "/"
            _login = If(String.IsNullOrEmpty(domain) OrElse domain = user, user, domain & "\" & user)
            _password = password
        End Sub

        ''' <summary>The address is an http(s) URL and a server answers there.</summary>
        Public Function ValidateURL(ByRef detailError As String) As Boolean
            Dim uri As Uri = Nothing
            If Not Uri.TryCreate(_url, UriKind.Absolute, uri) OrElse (uri.Scheme <> Uri.UriSchemeHttp AndAlso uri.Scheme <> Uri.UriSchemeHttps) Then
                ErrorMessageID = ErrorID.Url
                detailError = "'" & _url & "' is not a web address."
                Return False
            End If
            Try
                Answer(SIGNIN_PAGE, False).Close()
            Catch ex As WebException When ex.Response Is Nothing
                ErrorMessageID = ErrorID.Server
                detailError = ex.Message
                Return False
            Catch ex As WebException
                ' Any answer, a refusal included, tells that a server is there.
            End Try
            ErrorMessageID = ErrorID.none
            Return True
        End Function

        ''' <summary>
        ''' The server signs the user in and gives its agenda settings (Exchange version and request
        ''' types), as only this product's server does.
        ''' </summary>
        Public Function ValidateSynergyURL(ByRef detailError As String) As Boolean
            Try
                UserManager.AuthenticateUser(_url, _login, _password)
                RequestTypeSetting = Read(AGM_PAGE)
                ExchangeServerVersion = Split(RequestTypeSetting, "@#")(5)
            Catch ex As InvalidUsernameOrPasswordException
                ErrorMessageID = ErrorID.Credentials
                detailError = ex.Message
                Return False
            Catch ex As Exception
                ErrorMessageID = ErrorID.InvalidSynergyUrl
                detailError = ex.Message
                Return False
            End Try
            ErrorMessageID = ErrorID.none
            Return True
        End Function

        ''' <summary>The earlier Office add-in is installed on this machine.</summary>
        Public Function SOAInstalled() As Boolean
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(REGKEY_SOA)
                Return key IsNot Nothing
            End Using
        End Function

        ''' <summary>The server's document structure ("standard" unless the server says otherwise).</summary>
        Public ReadOnly Property DocumentStructure As String
            Get
                Dim doc As New Xml.XmlDocument()
                doc.LoadXml(Read(STRUCTURE_PAGE))
                Return doc.SelectSingleNode("//DocumentStructure").InnerText
            End Get
        End Property

        ''' <summary>
        ''' The server is on this machine, or the browser's zone map puts its host in the local
        ''' intranet (1) or trusted sites (2) zone.
        ''' </summary>
        Public Function TrustedSite(ByRef detailError As String) As Boolean
            Dim host As String = New Uri(_url).Host
            If WebUtil.IsConnectToLocalHost(_url) Then Return True
            Dim labels As String() = host.Split("."c)
            For i As Integer = 0 To labels.Length - 2
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(REGKEY_ZONEMAP & "\" & String.Join(".", labels, i, labels.Length - i))
                    If key IsNot Nothing Then
                        Dim zone As Object = If(key.GetValue(New Uri(_url).Scheme), key.GetValue("*"))
                        If zone IsNot Nothing AndAlso (CInt(zone) = 1 OrElse CInt(zone) = 2) Then Return True
                    End If
                End Using
            Next
            detailError = host & " is not a trusted site."
            Return False
        End Function

        ''' <summary>The server sends an unsigned visitor to a sign-in page instead of asking for credentials.</summary>
        Public ReadOnly Property FormAuth As Boolean
            Get
                Try
                    Using response As HttpWebResponse = Answer(SIGNIN_PAGE, False)
                        Return CInt(response.StatusCode) >= 300 AndAlso CInt(response.StatusCode) < 400
                    End Using
                Catch ex As WebException
                    Return False
                End Try
            End Get
        End Property

        Private Function Answer(ByVal page As String, ByVal signedIn As Boolean) As HttpWebResponse
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(_url & page), HttpWebRequest)
            request.AllowAutoRedirect = False
            If signedIn Then request.Credentials = New NetworkCredential(_login, _password)
            Return DirectCast(request.GetResponse(), HttpWebResponse)
        End Function

        Private Function Read(ByVal page As String) As String
            Using response As HttpWebResponse = Answer(page, True), reader As New IO.StreamReader(response.GetResponseStream())
                Return reader.ReadToEnd()
            End Using
        End Function

    End Class

End Namespace
