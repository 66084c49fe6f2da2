' Stand-in for the document server: the docs/*.aspx pages that the add-ins read, each answered
' from the data folder and the request's parameters.
Imports System.Net

Public Class PageReply
    Public Property ContentType As String = "text/xml"
    Public Property Text As String
    ''' <summary>A binary reply, sent instead of Text.</summary>
    Public Property Data As Byte()
    Public Property Status As Integer = 200
End Class

Public Module Pages

    ''' <summary>Answers one page; Nothing when the page is unknown.</summary>
    Public Function Answer(ByVal server As DocumentServer, ByVal page As String, ByVal request As HttpListenerRequest, ByVal user As XElement) As PageReply
        Dim query = request.QueryString
        Select Case page.ToLowerInvariant()
            Case "home.aspx"
                Return New PageReply With {.ContentType = "text/html",
                    .Text = "<html><body><h1>Welcome " & WebUtility.HtmlEncode(CStr(user.@fullName)) & "</h1></body></html>"}
            Case "xmldownload.aspx"
                Select Case LCase(query("Topic"))
                    Case "documents"
                        Return Documents(server, Parameters(query), user)
                    Case "requests"
                        Return Requests(server, Parameters(query))
                    Case "terms"
                        Return Xml(New XElement("terms",
                            From t In XDocument.Load(server.DataFile("terms.xml")).Root.Elements("language")
                            Where String.Equals(t.@id, query("Language"), StringComparison.OrdinalIgnoreCase)
                            From term In t.Elements("term") Select term))
                End Select
            Case "docxmlwordmerge.aspx"
                Return Portal.WordMerge(server, query, request, user)
            Case "crmsearch.aspx"
                Return Portal.ContactSearch(server, query)
            Case "hrmresourcesearch.aspx"
                Return Portal.ResourceSearch(server, query)
            Case "crmvcard.aspx"
                Return Portal.Cards(server, query, user)
            Case "sysfavorite.aspx"
                Return Portal.Favorites(server, query, user)
            Case "crmaccountsimport.aspx"
                Return Portal.AccountsImport(server, request, user)
            Case "docview.aspx"
                Return DocumentView(server, query("DocumentID"))
            Case "docbinblob.aspx"
                Return Portal.Blob(server, query("ID"))
            Case "sysofficeaddinversions.aspx"
                Return Plain(File.ReadAllText(server.DataFile("addin-version.txt")).Trim())
            Case "syswordmergeinstalls.aspx"
                Return New PageReply With {.ContentType = "text/html",
                    .Text = "<html><body><h1>Office add-in downloads</h1><p>Current version " &
                            WebUtility.HtmlEncode(File.ReadAllText(server.DataFile("addin-version.txt")).Trim()) & "</p></body></html>"}
            Case Else ' a page only shown in a browser
                If page.EndsWith(".aspx", StringComparison.OrdinalIgnoreCase) Then Return New PageReply With {.ContentType = "text/html",
                    .Text = "<html><body><h1>" & WebUtility.HtmlEncode(page) & "</h1></body></html>"}
        End Select
        Return Nothing
    End Function

    ''' <summary>DocView.aspx: the document's portal page, shown in a browser: its number, subject, type and version.</summary>
    Private Function DocumentView(ByVal server As DocumentServer, ByVal id As String) As PageReply
        Dim record = server.Documents.LatestDocuments().FirstOrDefault(Function(d) String.Equals(ValueOf(d, "ID").ToString(), id, StringComparison.OrdinalIgnoreCase))
        If record Is Nothing Then Return New PageReply With {.Status = 404, .ContentType = "text/html", .Text = "<html><body><h1>The document does not exist.</h1></body></html>"}
        Return New PageReply With {.ContentType = "text/html",
            .Text = "<html><body><h1>Document " & CStr(ValueOf(record, "DocumentNumber")) & ": " & WebUtility.HtmlEncode(CStr(ValueOf(record, "Subject"))) & "</h1><p>" &
                    WebUtility.HtmlEncode(CStr(ValueOf(record, "TypeDescription"))) & ", version " & CStr(ValueOf(record, "Version")) & "</p></body></html>"}
    End Function

    ''' <summary>The PN_n/PV_n name and value pairs of a query.</summary>
    Private Function Parameters(ByVal query As Specialized.NameValueCollection) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each key As String In query.AllKeys
            If key IsNot Nothing AndAlso key.StartsWith("PN_", StringComparison.OrdinalIgnoreCase) Then
                result(query(key)) = query("PV_" & key.Substring(3))
            End If
        Next
        Return result
    End Function

    ''' <summary>XMLDownload.aspx?Topic=Documents: what the Action parameter asks about documents.</summary>
    Private Function Documents(ByVal server As DocumentServer, ByVal parameters As Dictionary(Of String, String), ByVal user As XElement) As PageReply
        Dim action As String = Nothing
        parameters.TryGetValue("Action", action)
        Select Case action
            Case "1" ' the lists a new document is saved with
                Return Xml(XElement.Load(server.DataFile("documentsettings.xml")))
            Case "11" ' the document structure the server keeps
                Return Xml(New XElement("XMLDownload", New XElement("DocumentStructure", XElement.Load(server.DataFile("documentsettings.xml")).@Structure)))
            Case "8", "12", "13" ' whether the document exists, check it out, its status
                Dim hid, version, typeId, checkOut As String
                parameters.TryGetValue("HID", hid)
                parameters.TryGetValue("Version", version)
                parameters.TryGetValue("TypeID", typeId)
                parameters.TryGetValue("AllowCheckOut", checkOut)
                Dim number As Integer
                If Not Integer.TryParse(hid, number) Then Return Bad("HID must be a document number.")
                Dim record = server.Documents.ByNumber(number, version, user, action = "12" AndAlso checkOut = "1")
                If record IsNot Nothing AndAlso Not String.IsNullOrEmpty(typeId) AndAlso CStr(ValueOf(record, "Type")) <> typeId Then record = Nothing
                Return Xml(New XElement("XMLDownload", New XElement("Documents", If(record Is Nothing, Nothing, DocumentElement(server, record, user)))))
        End Select
        Return Bad("Unknown action " & action & ".")
    End Function

    ''' <summary>
    ''' A document as the add-ins read it; CICOType is 1 for the types whose versions are made by
    ''' checking out and in (VersionType N), and CheckedOutBy is only given when someone else holds it.
    ''' </summary>
    Private Function DocumentElement(ByVal server As DocumentServer, ByVal record As Object, ByVal user As XElement) As XElement
        Dim type As XElement = DocumentTypeService.Find(server, CInt(If(ValueOf(record, "Type"), 0)))
        Dim holder As String = CStr(ValueOf(record, "CheckedOutByName"))
        Dim byAnother As Boolean = DocumentManagementService.CheckedOutByAnother(DirectCast(record, Client.Services.DocumentService.DocumentManagementData), user)
        Return New XElement("Document",
            New XElement("HID", ValueOf(record, "DocumentNumber")),
            New XElement("ID", ValueOf(record, "ID")),
            New XElement("Subject", ValueOf(record, "Subject")),
            New XElement("Version", ValueOf(record, "Version")),
            New XElement("Type", ValueOf(record, "Type")),
            New XElement("Status", If(ValueOf(record, "Status"), 0)),
            New XElement("CICOType", If(type?.@VersionType = "N", 1, 0)),
            New XElement("CheckedOutByMe", If(Not byAnother AndAlso Not String.IsNullOrEmpty(holder), 1, 0)),
            If(byAnother, {New XElement("CheckedOutBy", holder), New XElement("CheckedOut", ValueOf(record, "CheckedOut"))}, Nothing))
    End Function

    ''' <summary>XMLDownload.aspx?Topic=Requests: the request with the ID (its RequestID or number).</summary>
    Private Function Requests(ByVal server As DocumentServer, ByVal parameters As Dictionary(Of String, String)) As PageReply
        Dim id As String = Nothing
        If Not parameters.TryGetValue("ID", id) Then Return Bad("ID is missing.")
        Return Xml(New XElement("XMLDownload", New XElement("Requests",
            From r In XDocument.Load(server.DataFile("requests.xml")).Root.Elements("request")
            Where String.Equals(r.@RequestID, id.Trim("{"c, "}"c), StringComparison.OrdinalIgnoreCase) OrElse r.@RequestNumber = id
            Select New XElement("Request", From a In r.Attributes() Select New XElement(a.Name, a.Value)))))
    End Function

    ''' <summary>
    ''' The save-as layout of a document type (0: none chosen yet): the layout's fields, less those
    ''' that the type sets to unused through the type attribute named in the field's Use.
    ''' </summary>
    Friend Function DocumentTypeLayout(ByVal server As DocumentServer, ByVal typeId As String, ByVal user As XElement) As PageReply
        Dim id As Integer
        Integer.TryParse(typeId, id)
        Dim type As XElement = DocumentTypeService.Find(server, id)
        If type Is Nothing AndAlso typeId <> "0" Then Return Nothing
        Dim layout As XElement = XElement.Load(server.DataFile("layout.xml"))
        If type IsNot Nothing Then
            layout.Descendants("Field").Where(Function(f) f.@Use IsNot Nothing AndAlso type.Attribute(f.@Use)?.Value = "0").Remove()
            layout.@Caption = type.@TypeDescription
        End If
        ' My tags: those the user gave the documents they own; popular tags: the ten most given.
        Dim documents = server.Documents.LatestDocuments()
        Dim tagsOf = Function(d As Object) CStr(If(ValueOf(d, "UserTags"), "")).Split(","c).Select(Function(t) t.Trim()).Where(Function(t) t <> "")
        layout.Descendants("Field").Single(Function(f) f.@Name = "PersonalTags").Add(
            documents.Where(Function(d) CStr(ValueOf(d, "Owner")) = user.@resourceId).SelectMany(tagsOf).Distinct().Select(Function(t) New XElement("Tag", t)))
        layout.Descendants("Field").Single(Function(f) f.@Name = "PopularTags").Add(
            documents.SelectMany(tagsOf).GroupBy(Function(t) t).OrderByDescending(Function(g) g.Count()).Take(10).Select(Function(g) New XElement("Tag", g.Key)))
        Return Xml(New XElement("Layout", New XAttribute("TypeID", typeId), layout))
    End Function

    ''' <summary>The corporate tags of a document type (Name is kept on documents, Value shown), or of those named, in their order.</summary>
    Friend Function CorporateTags(ByVal server As DocumentServer, ByVal typeId As String, ByVal names As String) As IEnumerable(Of XElement)
        Dim tags = XDocument.Load(server.DataFile("tags.xml")).Root.Elements("tag").Where(Function(t) t.@type = typeId).
            Select(Function(t) New XElement("tag", New XAttribute("Name", t.@Name), New XAttribute("Value", t.@Value)))
        If names Is Nothing Then Return tags
        Return names.Split(","c).Select(Function(n) tags.FirstOrDefault(Function(t) t.@Name = n.Trim())).Where(Function(t) t IsNot Nothing)
    End Function

    Friend Function Xml(ByVal root As XElement) As PageReply
        Return New PageReply With {.Text = root.ToString()}
    End Function

    ''' <summary>The error reply to a request the page cannot answer.</summary>
    Friend Function Bad(ByVal message As String) As PageReply
        Return New PageReply With {.ContentType = "text/plain", .Text = message, .Status = 400}
    End Function

    Friend Function Plain(ByVal text As String) As PageReply
        Return New PageReply With {.ContentType = "text/plain", .Text = text}
    End Function

End Module
