Option Explicit On
Option Strict On

Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Text
Imports System.Xml
Imports BrimeDor.Office.Client.Security

Namespace Utils

  ''' <summary>
  ''' Calls the server's web pages as the signed-in user of ApplicationContext.Current.
  ''' </summary>
  Public NotInheritable Class WebUtil

    Private Sub New()
    End Sub

    Public Shared Function IsNetworkAvailable() As Boolean
      Return NetworkInterface.GetIsNetworkAvailable()
    End Function

    ''' <summary>True when the URL's host is this machine (localhost, a loopback address or its own name).</summary>
    Public Shared Function IsConnectToLocalHost(ByVal url As String) As Boolean
      Dim uri As Uri = Nothing
      If String.IsNullOrEmpty(url) OrElse Not Uri.TryCreate(url, UriKind.Absolute, uri) Then Return False
      Dim address As IPAddress = Nothing
      Return uri.IsLoopback OrElse
        String.Equals(uri.Host, Environment.MachineName, StringComparison.OrdinalIgnoreCase) OrElse
        (IPAddress.TryParse(uri.Host, address) AndAlso IPAddress.IsLoopback(address))
    End Function

    ''' <summary>Reads the page at url as an XML document.</summary>
    Public Shared Function RetrieveXml(ByVal url As String) As XmlDocument
      Dim doc As New XmlDocument()
      Using response As HttpWebResponse = Send(url)
        doc.Load(response.GetResponseStream())
      End Using
      Return doc
    End Function

    ''' <summary>GETs the page at url. A status other than success throws a WebException.</summary>
    Public Shared Function Send(ByVal url As String) As HttpWebResponse
      Return DirectCast(CreateRequest(url).GetResponse(), HttpWebResponse)
    End Function

    ''' <summary>POSTs the XML document to the page at url.</summary>
    Public Shared Function SendXml(ByVal url As String, ByVal xml As XmlDocument) As HttpWebResponse
      Dim request As HttpWebRequest = CreateRequest(url)
      Dim body As Byte() = Encoding.UTF8.GetBytes(xml.OuterXml)
      request.Method = "POST"
      request.ContentType = "text/xml; charset=utf-8"
      request.ContentLength = body.Length
      Using stream As Stream = request.GetRequestStream()
        stream.Write(body, 0, body.Length)
      End Using
      Return DirectCast(request.GetResponse(), HttpWebResponse)
    End Function

    Private Shared Function CreateRequest(ByVal url As String) As HttpWebRequest
      Dim context As ApplicationContext = ApplicationContext.Current
      If context Is Nothing OrElse context.User Is Nothing Then Return CreateRequest(url, Nothing, AuthenticationType.Windows)
      Return CreateRequest(url, context.User, context.AuthenticationMode)
    End Function

    ''' <summary>
    ''' A request that carries the user's credential: sent up front for Basic, on the server's
    ''' challenge for Windows.
    ''' </summary>
    Friend Shared Function CreateRequest(ByVal url As String, ByVal user As User, ByVal mode As AuthenticationType) As HttpWebRequest
      Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
      If user IsNot Nothing Then
        If mode = AuthenticationType.Basic Then
          request.Headers(HttpRequestHeader.Authorization) = BasicAuthorization(user)
        Else
          request.Credentials = user.Credential
        End If
      End If
      Return request
    End Function

    ''' <summary>The Authorization header value that signs the user in with Basic authentication.</summary>
    Friend Shared Function BasicAuthorization(ByVal user As User) As String
      Dim credential As NetworkCredential = user.Credential
      Dim login As String = If(String.IsNullOrEmpty(credential.Domain), "", credential.Domain & "\") & credential.UserName
      Return "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(login & ":" & credential.Password))
    End Function


  End Class

End Namespace
