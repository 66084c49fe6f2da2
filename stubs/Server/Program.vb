' Stand-in for the document server: a small working replacement that serves the pages and
' services the add-ins call, from the data folder it is given. Not the real server.
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.ServiceModel
Imports BrimeDor.Office.Client.Services
Imports BrimeDor.Office.Client.Utils

Public Class Program

    ''' <summary>mono Server.exe --port N --data DIR</summary>
    Public Shared Sub Main(ByVal args As String())
        Dim port As Integer = 8080
        Dim dataDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data")
        For i As Integer = 0 To args.Length - 2
            Select Case args(i).TrimStart("-"c).ToLowerInvariant()
                Case "port" : port = CInt(args(i + 1))
                Case "data" : dataDir = args(i + 1)
            End Select
        Next
        Dim server As New DocumentServer(port, dataDir)
        server.Start()
        Console.WriteLine("Document server stand-in on {0}, data in {1}", server.BaseUrl, server.DataDirectory)
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Class

''' <summary>
''' Serves the docs/*.aspx pages over HTTP on 127.0.0.1 (or localhost), signed in with Basic authentication,
''' and 002's WCF services under services/.
''' </summary>
Public Class DocumentServer

    Private ReadOnly _listener As New HttpListener()
    Private ReadOnly _hosts As New List(Of ServiceHost)
    Public ReadOnly Property Port As Integer
    Public ReadOnly Property DataDirectory As String
    Public Property Documents As DocumentManagementService

    Public Sub New(ByVal port As Integer, ByVal dataDirectory As String)
        Me.Port = port
        Me.DataDirectory = Path.GetFullPath(dataDirectory)
    End Sub

    Public ReadOnly Property BaseUrl As String
        Get
            Return "http://127.0.0.1:" & Port & "/"
        End Get
    End Property

    ''' <summary>The site on either name of this machine, so that a web address with localhost reaches it too.</summary>
    Private ReadOnly Property SiteUrls As String()
        Get
            Return {BaseUrl, "http://localhost:" & Port & "/"}
        End Get
    End Property

    Public Sub Start()
        SeedData()
        ' The whole site, so that "//docs/" and "Docs/" (as some callers join them) reach the pages too.
        For Each site As String In SiteUrls
            _listener.Prefixes.Add(site)
        Next
        _listener.AuthenticationSchemes = AuthenticationSchemes.Basic
        _listener.Start()
        Dim worker As New Thread(AddressOf Listen) With {.IsBackground = True}
        worker.Start()
        Dim binaries As New BinaryServiceHost(Me)
        Documents = New DocumentManagementService(Me)
        Host(Of DocumentService.DocumentManagement)(Documents, DocumentServiceUtil.ServicePath)
        Host(Of BinaryService.Binary)(binaries, BinaryServiceUtil.ServicePath)
        Host(Of DocumentAttachmentService.DocumentAttachment)(New DocumentAttachmentServiceHost(Me, binaries), DocumentAttachmentServiceUtil.ServicePath)
        Host(Of Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType)(New DocumentTypeService(Me), DocumentTypeServiceUtil.ServicePath)
        Host(Of MetadataService.entities)(New Metadata(Me), MetadataServiceUtil.ServicePath)
        Host(Of ProfileService.Profile)(New ProfileServiceHost(Me), ProfileServiceUtil.ServicePath)
        Host(Of RequestService.Request)(New RequestServiceHost(Me), RequestServiceUtil.ServicePath)
    End Sub

    ''' <summary>Serves one of 002's service contracts at its path, with 002's binding.</summary>
    Private Sub Host(Of TContract)(ByVal service As Object, ByVal servicePath As String)
        ' A host per name of the site: Mono's ServiceHost listens on the first endpoint's host only.
        For Each site As String In SiteUrls
            Dim serviceHost As New ServiceHost(service)
            Dim binding = ServiceUtil.CreateBinding()
            binding.HostNameComparisonMode = HostNameComparisonMode.Exact
            serviceHost.AddServiceEndpoint(GetType(TContract), binding, site & servicePath)
            serviceHost.Open()
            _hosts.Add(serviceHost)
        Next
    End Sub

    Public Sub [Stop]()
        _listener.Close()
        _hosts.ForEach(Sub(h) h.Close())
    End Sub

    ''' <summary>Copies the seed data set next to the program into an empty data folder.</summary>
    Private Sub SeedData()
        Dim seed As String = Path.Combine(Path.GetDirectoryName(GetType(DocumentServer).Assembly.Location), "Seed")
        If Directory.Exists(DataDirectory) AndAlso Directory.EnumerateFileSystemEntries(DataDirectory).Any() Then Return
        For Each source As String In Directory.GetFiles(seed, "*", SearchOption.AllDirectories)
            Dim target As String = Path.Combine(DataDirectory, source.Substring(seed.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(source, target)
        Next
    End Sub

    Private Sub Listen()
        While _listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = _listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            ThreadPool.QueueUserWorkItem(Sub() Answer(context))
        End While
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim response As HttpListenerResponse = context.Response
        Try
            ' The header itself: Mono's HttpListenerBasicIdentity drops the domain of "domain\name".
            Dim user As XElement = Users.FindByBasic(context.Request.Headers("Authorization"))
            If user Is Nothing Then
                response.StatusCode = 401
                response.AddHeader("WWW-Authenticate", "Basic realm=""docs""")
                Write(response, "text/plain", "Unauthorized")
                Return
            End If
            Dim page As String = System.Text.RegularExpressions.Regex.Replace(context.Request.Url.AbsolutePath, "/+", "/")
            Dim reply As PageReply = Nothing
            If page.StartsWith("/docs/", StringComparison.OrdinalIgnoreCase) Then reply = Pages.Answer(Me, page.Substring("/docs/".Length), context.Request, user)
            If reply Is Nothing Then
                response.StatusCode = 404
                Write(response, "text/plain", "Unknown page " & page)
            Else
                response.StatusCode = reply.Status
                Write(response, reply.ContentType, reply.Text, reply.Data)
            End If
        Catch ex As Exception
            Console.Error.WriteLine(ex)
            response.StatusCode = 500
            Write(response, "text/plain", ex.Message)
        End Try
    End Sub

    Private Shared Sub Write(ByVal response As HttpListenerResponse, ByVal contentType As String, ByVal text As String, Optional ByVal data As Byte() = Nothing)
        Dim body As Byte() = If(data, Encoding.UTF8.GetBytes(text))
        response.ContentType = contentType & If(data Is Nothing, "; charset=utf-8", "")
        response.ContentLength64 = body.Length
        response.OutputStream.Write(body, 0, body.Length)
        response.Close()
    End Sub

    Public Function DataFile(ByVal name As String) As String
        Return Path.Combine(DataDirectory, name)
    End Function

    Public ReadOnly Property Users As UserStore
        Get
            Return New UserStore(DataFile("users.xml"))
        End Get
    End Property

End Class

''' <summary>The users in the data folder's users.xml that may sign in.</summary>
Public Class UserStore
    Private ReadOnly _document As XDocument

    Public Sub New(ByVal fileName As String)
        _document = XDocument.Load(fileName)
    End Sub

    ''' <summary>The user of a Basic Authorization header (base64 of "login:password"); Nothing when none matches.</summary>
    Public Function FindByBasic(ByVal header As String) As XElement
        If header Is Nothing OrElse Not header.StartsWith("Basic ") Then Return Nothing
        Dim login As String = Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6)))
        Return Find(login.Substring(0, login.IndexOf(":"c)), login.Substring(login.IndexOf(":"c) + 1))
    End Function

    ''' <summary>Finds the user by "name" or "domain\name" with this password; Nothing when none matches.</summary>
    Public Function Find(ByVal login As String, ByVal password As String) As XElement
        Dim domain As String = ""
        Dim name As String = login
        If login.Contains("\") Then
            domain = login.Substring(0, login.LastIndexOf("\"c))
            name = login.Substring(login.LastIndexOf("\"c) + 1)
        End If
        Return _document.Root.Elements("user").FirstOrDefault(
            Function(u) String.Equals(CStr(u.@name), name, StringComparison.OrdinalIgnoreCase) AndAlso
                        CStr(u.@password) = password AndAlso
                        (domain = "" OrElse String.Equals(CStr(u.@domain), domain, StringComparison.OrdinalIgnoreCase)))
    End Function
End Class
