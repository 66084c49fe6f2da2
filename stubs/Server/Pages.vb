' Stand-in for the document server: the docs/*.aspx pages that the add-ins read, each answered
' from the data folder and the request's parameters.
Imports System.Net

Public Class PageReply
    Public Property ContentType As String = "text/xml"
    Public Property Text As String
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
                        Return Documents(server, Parameters(query))
                    Case "terms"
                        Return Xml(New XElement("terms",
                            From t In XDocument.Load(server.DataFile("terms.xml")).Root.Elements("language")
                            Where String.Equals(t.@id, query("Language"), StringComparison.OrdinalIgnoreCase)
                            From term In t.Elements("term") Select term))
                End Select
            Case "docxmlwordmerge.aspx"
                Select Case UCase(query("Topic"))
                    Case "OFFICEDOCUMENTTYPE"
                        Return DocumentTypeLayout(server, query("TYPEID"), user)
                    Case "GETDOCUMENTTYPETAGSCOUNT"
                        Return Xml(New XElement("eCalvetro", New XElement("tagscount", New XAttribute("Count", CorporateTags(server, query("DocumentType"), Nothing).Count()))))
                    Case "GETDOCUMENTTAGVALUES"
                        Return Xml(New XElement("eCalvetro", CorporateTags(server, query("DocumentType"), query("TagNames"))))
                End Select
            Case "sysofficeaddinversions.aspx"
                Return Plain(File.ReadAllText(server.DataFile("addin-version.txt")).Trim())
            Case "syswordmergeinstalls.aspx"
                Return New PageReply With {.ContentType = "text/html",
                    .Text = "<html><body><h1>Office add-in downloads</h1><p>Current version " &
                            WebUtility.HtmlEncode(File.ReadAllText(server.DataFile("addin-version.txt")).Trim()) & "</p></body></html>"}
        End Select
        Return Nothing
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
    Private Function Documents(ByVal server As DocumentServer, ByVal parameters As Dictionary(Of String, String)) As PageReply
        Dim action As String = Nothing
        parameters.TryGetValue("Action", action)
        Select Case action
            Case "1" ' the lists a new document is saved with
                Return Xml(XElement.Load(server.DataFile("documentsettings.xml")))
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The save-as layout of a document type (0: none chosen yet): the layout's fields, less those
    ''' that the type sets to unused through the type attribute named in the field's Use.
    ''' </summary>
    Private Function DocumentTypeLayout(ByVal server As DocumentServer, ByVal typeId As String, ByVal user As XElement) As PageReply
        Dim type As XElement = XDocument.Load(server.DataFile("documenttypes.xml")).Root.Elements("type").FirstOrDefault(Function(t) t.@ID = typeId)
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
    Private Function CorporateTags(ByVal server As DocumentServer, ByVal typeId As String, ByVal names As String) As IEnumerable(Of XElement)
        Dim tags = XDocument.Load(server.DataFile("tags.xml")).Root.Elements("tag").Where(Function(t) t.@type = typeId).
            Select(Function(t) New XElement("tag", New XAttribute("Name", t.@Name), New XAttribute("Value", t.@Value)))
        If names Is Nothing Then Return tags
        Return names.Split(","c).Select(Function(n) tags.FirstOrDefault(Function(t) t.@Name = n.Trim())).Where(Function(t) t IsNot Nothing)
    End Function

    Private Function Xml(ByVal root As XElement) As PageReply
        Return New PageReply With {.Text = root.ToString()}
    End Function

    Private Function Plain(ByVal text As String) As PageReply
        Return New PageReply With {.ContentType = "text/plain", .Text = text}
    End Function

End Module
