' Stand-in for the document server: the portal pages with CRM and HR data (DocXMLWordMerge
' topics, contact search, vCards, favourites, account import, binaries), each answered from the
' data folder and the request's parameters.
Imports System.Globalization
Imports System.Net

''' <summary>
''' Answers each portal page from XML files in the server's data folder: every public function reads
''' the query (and, for posts, the request body) and returns a PageReply made with Html, Rows or
''' RequestError here, or with Pages' Xml, Plain and Bad. Crm loads crm.xml anew on each call, so
''' changes to the data show on the next request. SameId lets Guid ids match in any case, with or
''' without braces. Favourites, recently used lists and imported workbooks are written to subfolders
''' of the data folder, in files named after the user, with backslashes in the user's name replaced
''' by underscores.
''' </summary>
Public Module Portal

    Private ReadOnly Rdf As XNamespace = "http://www.w3.org/1999/02/22-rdf-syntax-ns#"
    Private ReadOnly VCard As XNamespace = "http://www.w3.org/2001/vcard-rdf/3.0#"

    Private Function Crm(ByVal server As DocumentServer, ByVal list As String) As IEnumerable(Of XElement)
        Return XElement.Load(server.DataFile("crm.xml")).Element(list).Elements()
    End Function

    ''' <summary>True when both name the same record id (Guids in any case, with or without braces).</summary>
    Private Function SameId(ByVal given As String, ByVal id As String) As Boolean
        Return given IsNot Nothing AndAlso String.Equals(given.Trim().Trim("{"c, "}"c), id, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>The user's name as it can stand in a file name.</summary>
    Private Function FileNameOf(ByVal user As XElement) As String
        Return user.@name.Replace("\"c, "_"c)
    End Function

    Private Function FullName(ByVal person As XElement) As String
        Return person.@FirstName & " " & person.@LastName
    End Function

    Private Function Html(ByVal title As String, ByVal body As String) As PageReply
        Return New PageReply With {.ContentType = "text/html", .Text = "<html><body><h1>" & WebUtility.HtmlEncode(title) & "</h1>" & body & "</body></html>"}
    End Function

    ''' <summary>A list reply: Rows of Row elements with Col1, Col2... children.</summary>
    Private Function Rows(ByVal root As String, ByVal values As IEnumerable(Of String())) As PageReply
        Return Xml(New XElement(root, New XElement("Rows",
            From row In values Select New XElement("Row", row.Select(Function(v, i) New XElement("Col" & (i + 1), v))))))
    End Function

    ''' <summary>The eCalvetro reply with one element carrying one attribute of the record found, or none.</summary>
    Private Function Lookup(ByVal records As IEnumerable(Of XElement), ByVal key As String, ByVal given As String, ByVal element As String, ByVal attribute As String, ByVal value As Func(Of XElement, String)) As PageReply
        Dim found As XElement = records.FirstOrDefault(Function(r) SameId(given, r.Attribute(key).Value))
        Return Xml(New XElement("eCalvetro", If(found Is Nothing, Nothing, New XElement(element, New XAttribute(attribute, value(found))))))
    End Function

    ''' <summary>The error reply that the request topics' callers read.</summary>
    Private Function RequestError(ByVal message As String) As PageReply
        Return Xml(New XElement("eCalvetro", New XElement("Messages", New XElement("Message", New XElement("Error", message)))))
    End Function

    ''' <summary>DocXMLWordMerge.aspx: what its Topic asks for.</summary>
    Public Function WordMerge(ByVal server As DocumentServer, ByVal query As Specialized.NameValueCollection, ByVal request As HttpListenerRequest, ByVal user As XElement) As PageReply
        Dim topic As String = UCase(query("Topic"))
        Select Case topic
            Case "AGMACTION"
                Return Plain(String.Join("@#", XElement.Load(server.DataFile("agmaction.xml")).Elements("setting").Select(Function(s) s.@Value)))
            Case "OFFICEDOCUMENTTYPE"
                Return DocumentTypeLayout(server, query("TYPEID"), user)
            Case "GETDOCUMENTTYPETAGSCOUNT"
                Return Xml(New XElement("eCalvetro", New XElement("tagscount", New XAttribute("Count", CorporateTags(server, query("DocumentType"), Nothing).Count()))))
            Case "GETDOCUMENTTAGVALUES"
                Return Xml(New XElement("eCalvetro", CorporateTags(server, query("DocumentType"), query("TagNames"))))
            Case "GETACCOUNTOPPORTUNITY"
                Dim opportunity As XElement = Crm(server, "opportunities").FirstOrDefault(Function(o) o.@ID = query("OpportunityId"))
                Return Xml(New XElement("zenveRex", If(opportunity Is Nothing, Nothing, New XElement("AccountOpportunity",
                    New XAttribute("Code", opportunity.@Code), New XAttribute("Description", opportunity.@Description), New XAttribute("AccountID", opportunity.@Account)))))
            Case "GETACCOUNTCODE"
                Return Lookup(Crm(server, "accounts"), "ID", query("AccountId"), "account", "Code", Function(a) a.@Code)
            Case "GETRESOURCEFULLNAME"
                Return Lookup(Crm(server, "resources"), "ID", query("ResourceId"), "resource", "FullName", AddressOf FullName)
            Case "GETCOSTCENTERDESCRIPTION"
                Return Lookup(Crm(server, "costcenters"), "Code", query("CostCenterId"), "costcenter", "Description", Function(c) c.@Description)
            Case "GETHRROLEDEFS"
                Return Lookup(Crm(server, "hrroles"), "ID", query("HRRoleId"), "hrrole", "Description", Function(r) r.@Description)
            Case "HRMSEARCH"
                ' Col2 names the list, Col4 is the item in the language asked for (English when
                ' there is none), Col5 its key.
                Dim language As String = UCase(If(query("Language"), "EN"))
                Return Rows("HRMSearch", From item In Crm(server, "hrmlists")
                                         Select {"", item.@List, "", If(item.Attribute(language)?.Value, item.@EN), item.@Key})
            Case "FREEFIELDS"
                ' Every slot of each record type in order, empty where no free field is defined.
                Dim fields As XElement = XElement.Load(server.DataFile("crm.xml")).Element("freefields")
                Return Xml(New XElement("FreeFields", New XElement("Rows",
                    From type In fields.Attributes() From slot In Enumerable.Range(1, CInt(type.Value))
                    Let f = fields.Elements("freefield").FirstOrDefault(Function(e) e.@Type = type.Name.LocalName AndAlso CInt(e.@Field) = slot)
                    Select New XElement("Row", New XElement("Type", type.Name.LocalName), New XElement("Field", slot), New XElement("Code", f?.@Code), New XElement("Description", f?.@Description)))))
            Case "OFFICEUNSUPPORTEDREQUESTFIELD"
                Return UnsupportedRequestFields(server, query("RequestID"), query("RequestType"))
            Case "OFFICECALCULATEREQUESTDURATION"
                Return RequestDuration(server, query)
            Case "SETRECENTUSEDDOCUMENTTYPE", "SETRECENTUSEDREQUESTTYPE"
                Return KeepRecentUsed(server, request, user, topic & If(query("OfficeApplication") Is Nothing, "", "-" & query("OfficeApplication")))
        End Select
        Return Bad("Unknown topic " & query("Topic") & ".")
    End Function

    ''' <summary>
    ''' The fields of the request (by RequestID) or of the request type that the add-ins cannot
    ''' fill, with the request's values.
    ''' </summary>
    Private Function UnsupportedRequestFields(ByVal server As DocumentServer, ByVal requestId As String, ByVal typeId As String) As PageReply
        Dim request As XElement = Nothing
        If Not String.IsNullOrEmpty(requestId) Then
            request = XElement.Load(server.DataFile("requests.xml")).Elements("request").FirstOrDefault(Function(r) SameId(requestId, r.@RequestID))
            If request Is Nothing Then Return RequestError("The request " & requestId & " does not exist.")
            typeId = request.@RequestType
        End If
        Dim type As XElement = XElement.Load(server.DataFile("requesttypes.xml")).Elements("type").FirstOrDefault(Function(t) t.@ID = typeId)
        If type Is Nothing Then Return RequestError("The request type " & typeId & " does not exist.")
        Return Xml(New XElement("eCalvetro", New XElement("Fields",
            From f In type.Elements("field") Where f.@Office <> "1"
            Select New XElement("Field", New XAttribute("Name", f.@Name), New XAttribute("Value", If(request?.Attribute(f.@Name)?.Value, "")), New XAttribute("Mandatory", f.@Mandatory)))))
    End Function

    ''' <summary>
    ''' The working hours (weekdays from 09:00, HoursPerDay of the request type) between the start
    ''' and end, and the days they make.
    ''' </summary>
    Private Function RequestDuration(ByVal server As DocumentServer, ByVal query As Specialized.NameValueCollection) As PageReply
        Dim type As XElement = XElement.Load(server.DataFile("requesttypes.xml")).Elements("type").FirstOrDefault(Function(t) t.@ID = query("RequestType"))
        If type Is Nothing Then Return RequestError("The request type " & query("RequestType") & " does not exist.")
        If Not Crm(server, "resources").Any(Function(r) r.@ID = query("Resource")) Then Return RequestError("The resource " & query("Resource") & " does not exist.")
        Dim start, [end] As Date
        If Not Date.TryParseExact(query("StartDate"), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, start) OrElse
           Not Date.TryParseExact(query("EndDate"), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, [end]) Then
            Return RequestError("The dates must be given as yyyy-MM-dd HH:mm:ss.")
        End If
        If [end] < start Then Return RequestError("The end date lies before the start date.")
        Dim hoursPerDay As Double = Double.Parse(type.@HoursPerDay, CultureInfo.InvariantCulture)
        Dim hours As Double = 0
        Dim current As Date = start.Date
        While current <= [end].Date
            If current.DayOfWeek <> DayOfWeek.Saturday AndAlso current.DayOfWeek <> DayOfWeek.Sunday Then
                Dim workStart As Date = current.AddHours(9)
                Dim workEnd As Date = workStart.AddHours(hoursPerDay)
                Dim worked As Double = (If([end] < workEnd, [end], workEnd) - If(start > workStart, start, workStart)).TotalHours
                If worked > 0 Then hours += worked
            End If
            current = current.AddDays(1)
        End While
        Return Xml(New XElement("eCalvetro", New XElement("Messages", New XElement("Message",
            New XElement("Hours", hours.ToString()), New XElement("Days", (hours / hoursPerDay).ToString())))))
    End Function

    ''' <summary>Keeps the recently used types that the add-in posts, per user.</summary>
    Private Function KeepRecentUsed(ByVal server As DocumentServer, ByVal request As HttpListenerRequest, ByVal user As XElement, ByVal name As String) As PageReply
        Dim description As String = "SUCCESSFUL"
        Try
            Dim posted As XElement = XElement.Load(request.InputStream)
            Dim folder As String = server.DataFile("recent")
            Directory.CreateDirectory(folder)
            posted.Save(Path.Combine(folder, FileNameOf(user) & "-" & name & ".xml"))
        Catch ex As Xml.XmlException
            description = "The posted list is not XML: " & ex.Message
        End Try
        Return Xml(New XElement("eCalvetro", New XElement("Message", New XElement("Description", description))))
    End Function

    ''' <summary>The CRM search's result columns (XML_ColN): what each gives of a contact and its account.</summary>
    Private ReadOnly ContactColumns As New Dictionary(Of String, Func(Of XElement, XElement, String))(StringComparer.OrdinalIgnoreCase) From {
        {"colAccountID", Function(c, a) a.@ID}, {"colAccountCode", Function(c, a) a.@Code}, {"colAccountName", Function(c, a) a.@Name},
        {"colAccountEmail", Function(c, a) a.@Email}, {"colCity", Function(c, a) a.@City}, {"colAccountCountry", Function(c, a) a.@Country},
        {"colContactGuid", Function(c, a) c.@ID}, {"colContactFullName", Function(c, a) FullName(c)}, {"colContactFirstName", Function(c, a) c.@FirstName},
        {"colContactEmail", Function(c, a) c.@Email}, {"colContactPhone", Function(c, a) c.@Phone}, {"colContactJobDescription", Function(c, a) c.@JobTitle}}

    ''' <summary>The HRM search's result columns: what each gives of a resource.</summary>
    Private ReadOnly ResourceColumns As New Dictionary(Of String, Func(Of XElement, String))(StringComparer.OrdinalIgnoreCase) From {
        {"colID", Function(r) r.@ID}, {"colName", AddressOf FullName}, {"colFirstName", Function(r) r.@FirstName}, {"colLastName", Function(r) r.@LastName},
        {"colDivision", Function(r) r.@Division}, {"colCostcenter", Function(r) r.@CostCenter}, {"colJobTitle", Function(r) r.@JobTitle},
        {"colType", Function(r) r.@Type}, {"colStatus", Function(r) r.@Status}, {"colGender", Function(r) r.@Gender}, {"colEmail", Function(r) r.@Email}}

    ''' <summary>True when the filter is not given, or the value starts with it (contains it when contains is set).</summary>
    Private Function Matches(ByVal filter As String, ByVal value As String, Optional ByVal contains As Boolean = False) As Boolean
        If String.IsNullOrEmpty(filter) Then Return True
        If value Is Nothing Then Return False
        Return If(contains, value.IndexOf(filter, StringComparison.OrdinalIgnoreCase) >= 0, value.StartsWith(filter, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' The rows of a search: at most XML_PageSize of them, each the fixed values followed by the
    ''' XML_ColN columns from firstColumn to XML_MaxCols; an unknown column gives an error reply.
    ''' </summary>
    Private Function SearchRows(Of T)(ByVal root As String, ByVal query As Specialized.NameValueCollection, ByVal found As IEnumerable(Of T), ByVal firstColumn As Integer,
                                      ByVal fixedValues As Func(Of T, String()), ByVal columnValue As Func(Of String, T, String), ByVal known As Func(Of String, Boolean)) As PageReply
        Dim pageSize As Integer
        If Integer.TryParse(query("XML_PageSize"), pageSize) Then found = found.Take(pageSize)
        Dim columnCount As Integer = firstColumn - 1
        Integer.TryParse(query("XML_MaxCols"), columnCount)
        Dim columns As New List(Of String)
        For n As Integer = firstColumn To columnCount
            Dim column As String = query("XML_Col" & n)
            If column Is Nothing OrElse Not known(column) Then Return Bad("Unknown column XML_Col" & n & "=" & column & ".")
            columns.Add(column)
        Next
        Return Rows(root, From row In found Select fixedValues(row).Concat(columns.Select(Function(column) columnValue(column, row))).ToArray())
    End Function

    ''' <summary>
    ''' CRMSearch.aspx: with XMLOutput=1 the contacts (with their accounts) that match
    ''' Contact_Email, Contact_Main=1 (main contacts only), Contact_Inactive=0 (active only),
    ''' Account_Code, Account_Name (AccountNameSearch=6: contains, else starts with), Address_City
    ''' and Contact_LastName, as rows of Col1 account name, Col2 last name and the XML_ColN
    ''' columns asked for.
    ''' </summary>
    Public Function ContactSearch(ByVal server As DocumentServer, ByVal query As Specialized.NameValueCollection) As PageReply
        If query("XMLOutput") <> "1" Then Return Html("CRM search", "")
        Dim accounts = Crm(server, "accounts").ToList()
        Dim found = From c In Crm(server, "contacts")
                    Let a = accounts.FirstOrDefault(Function(x) x.@ID = c.@Account)
                    Where a IsNot Nothing AndAlso
                          (query("Contact_Email") Is Nothing OrElse String.Equals(c.@Email, query("Contact_Email"), StringComparison.OrdinalIgnoreCase)) AndAlso
                          (query("Contact_Main") <> "1" OrElse c.@Main = "1") AndAlso
                          (query("Contact_Inactive") <> "0" OrElse c.@Inactive <> "1") AndAlso
                          Matches(query("Account_Code"), a.@Code) AndAlso Matches(query("Account_Name"), a.@Name, query("AccountNameSearch") = "6") AndAlso
                          Matches(query("Address_City"), a.@City) AndAlso Matches(query("Contact_LastName"), c.@LastName)
                    Select Contact = c, Account = a
        ' Another colAccountX or colContactX column gives the record's attribute X (empty when it has none).
        Dim other = Function(column As String) If(column.StartsWith("colAccount", StringComparison.OrdinalIgnoreCase), "colAccount", If(column.StartsWith("colContact", StringComparison.OrdinalIgnoreCase), "colContact", Nothing))
        Return SearchRows("CRMSearch", query, found, 3, Function(row) {row.Account.@Name, row.Contact.@LastName},
                          Function(column, row)
                              If ContactColumns.ContainsKey(column) Then Return ContactColumns(column)(row.Contact, row.Account)
                              Dim prefix As String = other(column)
                              Return If(If(prefix = "colAccount", row.Account, row.Contact).Attribute(column.Substring(prefix.Length))?.Value, "")
                          End Function,
                          Function(column) ContactColumns.ContainsKey(column) OrElse other(column) IsNot Nothing)
    End Function

    ''' <summary>
    ''' HRMResourceSearch.aspx: with XMLOutput=1 the resources that match ResID, Name (contained in
    ''' the full name) and Gender, as rows of the XML_ColN columns asked for.
    ''' </summary>
    Public Function ResourceSearch(ByVal server As DocumentServer, ByVal query As Specialized.NameValueCollection) As PageReply
        If query("XMLOutput") <> "1" Then Return Html("HRM search", "")
        Dim found = From r In Crm(server, "resources")
                    Where (String.IsNullOrEmpty(query("ResID")) OrElse r.@ID = query("ResID")) AndAlso
                          Matches(query("Name"), FullName(r), True) AndAlso (String.IsNullOrEmpty(query("Gender")) OrElse r.@Gender = query("Gender"))
        Return SearchRows("HRMResourceSearch", query, found, 1, Function(r) New String() {}, Function(column, r) ResourceColumns(column)(r), AddressOf ResourceColumns.ContainsKey)
    End Function

    ''' <summary>
    ''' CRMVCard.aspx: VCAction=101 the reference lists for the download filters; VCAction=2 the
    ''' resources the user manages, 4 the contacts of the accounts the user manages, 5 resources
    ''' and 6 contacts by the filters given; the cards as vCard RDF.
    ''' </summary>
    Public Function Cards(ByVal server As DocumentServer, ByVal query As Specialized.NameValueCollection, ByVal user As XElement) As PageReply
        Dim action As String = query("VCAction")
        If action = "101" Then
            Dim pair = Function(e As XElement) {New XElement("Code", e.@Code), New XElement("Description", e.@Description)}
            Return Xml(New XElement("CalvetroData",
                New XElement("DivisionGroupNames", From n In Crm(server, "divisiongroupnames")
                                                   Select New XElement("DivisionGroupName", New XElement("ClassID", n.@ClassID), New XElement("Description", n.@Description),
                                                                       From g In n.Elements() Select New XElement("DivisionGroup", pair(g)))),
                New XElement("Divisions", From d In Crm(server, "divisions") Select New XElement("Division", pair(d))),
                New XElement("CostCenters", From c In Crm(server, "costcenters") Select New XElement("CostCenter", pair(c))),
                New XElement("JobTitles", From j In Crm(server, "jobtitles") Select New XElement("JobTitle", pair(j)))))
        End If
        If query("Format") <> "rdf" Then Return Bad("Cards are given as Format=rdf.")
        Dim accounts = Crm(server, "accounts").ToList()
        Dim given = Function(name As String, value As String) String.IsNullOrEmpty(query(name)) OrElse SameId(query(name), value)
        Dim cardsFound As IEnumerable(Of XElement)
        Select Case action
            Case "2", "5"
                Dim resources = Crm(server, "resources")
                If action = "2" Then
                    resources = resources.Where(Function(r) r.@Manager = user.@resourceId)
                Else
                    resources = resources.Where(Function(r) given("Division", r.@Division) AndAlso given("CostCenter", r.@CostCenter) AndAlso
                        given("JobTitle", r.@JobTitle) AndAlso given("Manager", r.@Manager) AndAlso given("Resource", r.@ID) AndAlso
                        Enumerable.Range(1, 4).All(Function(n) given("DivisionGroup" & n, r.Attribute("DivisionGroup" & n)?.Value)))
                End If
                Dim divisions = Crm(server, "divisions").ToList()
                Dim jobTitles = Crm(server, "jobtitles").ToList()
                cardsFound = resources.Select(Function(r) CardOf(r, divisions.FirstOrDefault(Function(d) d.@Code = r.@Division)?.@Description,
                                                                 jobTitles.FirstOrDefault(Function(j) j.@Code = r.@JobTitle)?.@Description))
            Case "4", "6"
                Dim contacts = From c In Crm(server, "contacts") Let a = accounts.First(Function(x) x.@ID = c.@Account) Select Contact = c, Account = a
                If action = "4" Then
                    contacts = contacts.Where(Function(c) c.Account.@Manager = user.@resourceId)
                Else
                    contacts = contacts.Where(Function(c) (given("Account", c.Account.@ID) OrElse given("Account", c.Account.@Code)) AndAlso
                        given("Manager", c.Account.@Manager) AndAlso (given("Contact", c.Contact.@ID) OrElse given("Contact", c.Contact.@LastName)))
                End If
                cardsFound = contacts.Select(Function(c) CardOf(c.Contact, c.Account.@Name, c.Contact.@JobTitle))
            Case Else
                Return Bad("Unknown VCAction " & action & ".")
        End Select
        Dim document As New XDocument(New XDeclaration("1.0", "utf-8", Nothing),
            New XElement(Rdf + "RDF", New XAttribute(XNamespace.Xmlns + "rdf", Rdf), New XAttribute(XNamespace.Xmlns + "vCard", VCard), cardsFound))
        Return New PageReply With {.Text = document.Declaration.ToString() & vbCrLf & document.ToString()}
    End Function

    ''' <summary>One person as a vCard RDF description.</summary>
    Private Function CardOf(ByVal person As XElement, ByVal organisation As String, ByVal title As String) As XElement
        Dim typed = Function(name As String, value As String, types As String())
                        Return New XElement(VCard + name, New XAttribute(Rdf + "parseType", "Resource"), New XElement(Rdf + "value", value),
                                            types.Select(Function(t) New XElement(Rdf + "type", New XAttribute(Rdf + "resource", VCard.NamespaceName & t))))
                    End Function
        Return New XElement(Rdf + "Description", New XAttribute(Rdf + "about", "urn:brimedor:" & person.@ID),
            New XElement(VCard + "FN", FullName(person)),
            New XElement(VCard + "N", New XAttribute(Rdf + "parseType", "Resource"), New XElement(VCard + "Family", person.@LastName), New XElement(VCard + "Given", person.@FirstName)),
            New XElement(VCard + "ORG", New XAttribute(Rdf + "parseType", "Resource"), New XElement(VCard + "Orgname", organisation)),
            If(title Is Nothing, Nothing, New XElement(VCard + "TITLE", title)),
            typed("EMAIL", person.@Email, {"internet"}),
            typed("TEL", person.@Phone, {"work", "voice"}),
            New XElement(VCard + "UID", person.@ID))
    End Function

    ''' <summary>SysFavorite.aspx: BCAction=2 adds the Description and URL to the user's favourites; otherwise lists them.</summary>
    Public Function Favorites(ByVal server As DocumentServer, ByVal query As Specialized.NameValueCollection, ByVal user As XElement) As PageReply
        Dim fileName As String = Path.Combine(server.DataFile("favorites"), FileNameOf(user) & ".xml")
        Dim list As XElement = If(File.Exists(fileName), XElement.Load(fileName), New XElement("favorites"))
        If query("BCAction") = "2" Then
            If String.IsNullOrEmpty(query("URL")) Then Return Bad("URL is missing.")
            list.Add(New XElement("favorite", New XAttribute("Description", If(query("Description"), "")), New XAttribute("URL", query("URL"))))
            Directory.CreateDirectory(Path.GetDirectoryName(fileName))
            list.Save(fileName)
            Return Html("Favorites", "<p>Added " & WebUtility.HtmlEncode(query("Description")) & "</p>")
        End If
        Return Html("Favorites", String.Concat(list.Elements().Select(Function(f) "<p><a href=""" & WebUtility.HtmlEncode(f.@URL) & """>" & WebUtility.HtmlEncode(f.@Description) & "</a></p>")))
    End Function

    ''' <summary>CRMAccountsImport.aspx: keeps the workbook of accounts that the add-in posts, for the import wizard.</summary>
    Public Function AccountsImport(ByVal server As DocumentServer, ByVal request As HttpListenerRequest, ByVal user As XElement) As PageReply
        If request.HttpMethod <> "POST" Then Return Html("Accounts import", "<p>Post a workbook of accounts.</p>")
        Dim folder As String = server.DataFile("imports")
        Directory.CreateDirectory(folder)
        Dim fileName As String = Path.Combine(folder, Date.Now.ToString("yyyyMMddHHmmssfff") & "-" & FileNameOf(user) & ".xls")
        Using target As FileStream = File.Create(fileName)
            request.InputStream.CopyTo(target)
        End Using
        Return Html("Accounts import", "<p>Received " & New FileInfo(fileName).Length & " bytes of accounts.</p>")
    End Function

    ''' <summary>DocBinBlob.aspx: the binary message with the ID (a body image or file), its chunks in order.</summary>
    Public Function Blob(ByVal server As DocumentServer, ByVal id As String) As PageReply
        Dim messageId As Guid
        If Not Guid.TryParse(id, messageId) Then Return Bad("ID must be a binary's Guid.")
        Dim folder As String = server.DataFile(Path.Combine("binaries", messageId.ToString()))
        If Not Directory.Exists(folder) Then Return Nothing
        Dim chunks = Directory.GetFiles(folder, "*.bin").OrderBy(Function(f) CInt(Path.GetFileNameWithoutExtension(f)))
        Return New PageReply With {.ContentType = "application/octet-stream", .Data = chunks.SelectMany(Function(f) File.ReadAllBytes(f)).ToArray()}
    End Function

End Module
