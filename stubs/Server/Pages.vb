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
        Select Case page.ToLowerInvariant()
            Case "sysofficeaddinversions.aspx"
                Return Plain(File.ReadAllText(server.DataFile("addin-version.txt")).Trim())
            Case "syswordmergeinstalls.aspx"
                Return New PageReply With {.ContentType = "text/html",
                    .Text = "<html><body><h1>Office add-in downloads</h1><p>Current version " &
                            WebUtility.HtmlEncode(File.ReadAllText(server.DataFile("addin-version.txt")).Trim()) & "</p></body></html>"}
        End Select
        Return Nothing
    End Function

    Private Function Plain(ByVal text As String) As PageReply
        Return New PageReply With {.ContentType = "text/plain", .Text = text}
    End Function

End Module
