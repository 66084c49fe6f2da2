' Fetches the text of a page from a web server through WebClient. It sends explicit network
' credentials when a password is supplied and the current user's default credentials otherwise.
' GetPage connects on demand, builds the address from the base URL plus the page name, reads the
' whole response as a string and then disconnects. As a result, every call creates a fresh
' WebClient.
Imports System.Net
Imports System.Text
Imports System.IO

Public Class Server

    Private URL As String
    Private Domain As String
    Private UserId As String
    Private UserPassword As String
    ''' <summary>
    ''' Chooses the extension appended to page names that do not already contain ".asp".
    ''' </summary>
    Private UseAspx As Boolean
    Private IsConnected As Boolean = False
    Private WebClient As Net.WebClient = Nothing

    Public Sub New(ByVal aurl As String, ByVal adomain As String, ByVal auserId As String, ByVal auserPassword As String, ByVal auseaspx As Boolean)
        URL = aurl
        Domain = adomain
        UserId = auserId
        UserPassword = auserPassword
        UseAspx = auseaspx
    End Sub

    Private Sub Connect()
        If Not IsConnected Then
            If WebClient Is Nothing Then WebClient = New WebClient
            ' Len of Nothing is 0, so a missing password falls back to default credentials.
            If Len(UserPassword) > 0 Then
                Dim nc As NetworkCredential = New NetworkCredential(UserId, UserPassword, Domain)
                WebClient.Credentials = nc
            Else
                WebClient.Credentials = CredentialCache.DefaultCredentials
            End If
            IsConnected = True
            URL = URL
            ' Adding the slash lets the page name be appended directly to the base URL.
            If Not URL.EndsWith("/") Then URL = URL + "/"
        End If
    End Sub

    Private Sub Disconnect()
        If IsConnected Then
            WebClient = Nothing
            IsConnected = False
        End If
    End Sub

    Public Function GetPage(ByVal webpage As String) As String
        Dim v As String = Nothing
        Dim buffer As System.Text.StringBuilder = New System.Text.StringBuilder()
        If Not IsConnected Then Connect()
        If Not WebClient Is Nothing Then
            ' Only retrieve the data if we can connect
            buffer.Append(URL)
            ' A page that names its own extension (and perhaps a query) is asked for as it is.
            If webpage.Contains(".asp") Then
                buffer.Append(webpage)
            ElseIf UseAspx Then
                ' For example, "docs/Page" becomes the base URL followed by "docs/Page.aspx".
                buffer.Append(webpage & ".aspx")
            Else
                buffer.Append(webpage & ".asp")
            End If
            Dim stream As Stream = WebClient.OpenRead(buffer.ToString)
            Dim sr As StreamReader = New StreamReader(stream)
            ' The Finally block closes both the reader and the stream even if reading throws.
            Try
                Dim result As Object = sr.ReadToEnd
                v = CStr(result)
            Finally
                sr.Close()
                stream.Close()
            End Try
        End If
        ' Clearing the client means the next GetPage call reconnects and reapplies the
        ' credentials.
        Disconnect()
        GetPage = v
    End Function

End Class
