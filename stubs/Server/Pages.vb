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
                    Case "terms"
                        Return Xml(New XElement("terms",
                            From t In XDocument.Load(server.DataFile("terms.xml")).Root.Elements("language")
                            Where String.Equals(t.@id, query("Language"), StringComparison.OrdinalIgnoreCase)
                            From term In t.Elements("term") Select term))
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

    Private Function Xml(ByVal root As XElement) As PageReply
        Return New PageReply With {.Text = root.ToString()}
    End Function

    Private Function Plain(ByVal text As String) As PageReply
        Return New PageReply With {.ContentType = "text/plain", .Text = text}
    End Function

End Module
