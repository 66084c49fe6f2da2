' Keeps a list of web site URLs and a last-used URL in an XML file under the user's roaming
' application data folder. The file has a webSites root with a lastUsed attribute and one webSite
' child per URL. Reading creates an empty file when none exists. Updating loads the file, appends
' URLs not yet present, sets lastUsed and saves the whole document back. Every member is Shared,
' and exceptions are caught inside: the readers return Nothing on failure, and the writers simply
' leave the file as it was.
Imports System.IO
Imports System.Text
Imports System.Xml

''' <summary>
''' NotInheritable with a private constructor, so the class is used only through its Shared members.
''' </summary>
Public NotInheritable Class WebSitesHistory

    ''' <summary>
    ''' UpdateLastUsed only sets the attribute. AddNewAndUpdateLastUsed first appends the URL if it
    ''' is absent. Recreate appends each URL from the given list that is absent, and webSite nodes
    ''' already in the file are kept.
    ''' </summary>
    Public Enum UpdateHistoryMode
        UpdateLastUsed
        AddNewAndUpdateLastUsed
        Recreate
    End Enum

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property WebSiteHistoryFileName As String
        Get
            Return "BrimeDor.Office.WebSitesHistory.xml"
        End Get
    End Property

    Private Shared ReadOnly Property WebSiteHistoryFileInclPath As String
        Get
            ' Path.Combine returns the folder without a trailing separator, so the check below
            ' adds "\" before the file name. The result is the application data folder, then the
            ' fixed subfolder, then "\BrimeDor.Office.WebSitesHistory.xml".
            Dim s As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Calvetro Synergy Enterprise\Client")
            If Len(s) > 0 Then
                If Not s.EndsWith("\") Then
                    s = s & "\"
                End If
                s = s & WebSiteHistoryFileName
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Writes an empty webSites root with an empty lastUsed attribute and replaces any existing
    ''' file at that path. If creation fails the error is swallowed, and the caller's next load of
    ''' the file fails instead.
    ''' </summary>
    Private Shared Sub CreateWebSitesHistoryFile()
        Try
            ' GetDirectoryName strips the file name, leaving the folder that must exist before the
            ' writer opens the file.
            Dim s As String = IO.Path.GetDirectoryName(WebSiteHistoryFileInclPath)
            If Len(s) > 0 AndAlso Not Directory.Exists(s) Then
                Directory.CreateDirectory(s)
            End If
            Dim writer = New XmlTextWriter(WebSiteHistoryFileInclPath, System.Text.Encoding.UTF8)
            writer.WriteStartDocument()
            writer.Formatting = Formatting.Indented
            writer.IndentChar = ControlChars.Tab
            writer.Indentation = 1

            writer.WriteStartElement("webSites")
            writer.WriteAttributeString("lastUsed", "")
            ' WriteFullEndElement emits a separate closing tag rather than a self-closing one.
            writer.WriteFullEndElement()

            'Closes XmlTextWriter
            writer.WriteEndDocument()
            writer.Flush()
            writer.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the webSite texts in document order and sets sLastUsedUrl. If the file is missing,
    ''' it creates the file and returns an empty list while leaving sLastUsedUrl untouched. On any
    ''' exception it returns Nothing, so callers meet both an empty list and Nothing.
    ''' </summary>
    Public Shared Function ReadWebSitesHistory(ByRef sLastUsedUrl As String) As ArrayList
        Try
            Dim webSitesList As New ArrayList
            If Not File.Exists(WebSiteHistoryFileInclPath) Then
                CreateWebSitesHistoryFile()
            Else
                Dim xmlDoc As New XmlDocument
                ' With no resolver, loading does not fetch external resources such as DTDs named
                ' in the file.
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(WebSiteHistoryFileInclPath)
                Dim rootNode As XmlNode = xmlDoc.DocumentElement
                If Not IsNothing(rootNode) Then
                    ' The relative path selects only direct webSite children of the root.
                    Dim xmlWebSites As XmlNodeList = rootNode.SelectNodes("webSite")
                    If Not IsNothing(xmlWebSites) AndAlso xmlWebSites.Count > 0 Then
                        webSitesList = New ArrayList()
                        For i As Integer = 0 To xmlWebSites.Count - 1
                            webSitesList.Add(xmlWebSites.Item(i).InnerText)
                        Next
                    End If
                    ' A root without a lastUsed attribute makes Attributes return Nothing. Reading
                    ' Value then throws, and the method returns Nothing.
                    sLastUsedUrl = rootNode.Attributes("lastUsed").Value
                    ' Falls back to the first site. With lastUsed "" and sites "a" and "b",
                    ' sLastUsedUrl becomes "a".
                    If Len(sLastUsedUrl) = 0 AndAlso webSitesList.Count > 0 Then
                        sLastUsedUrl = CStr(webSitesList(0))
                    End If
                End If
            End If
            Return webSitesList
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlike ReadWebSitesHistory, this neither creates the file nor falls back to the first site.
    ''' It returns "" when the file is missing and Nothing on an error.
    ''' </summary>
    Public Shared Function LastUsedWebSite() As String
        Try
            Dim sLastUsed As String = ""
            If File.Exists(WebSiteHistoryFileInclPath) Then
                Dim xmlDoc As New XmlDocument
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(WebSiteHistoryFileInclPath)
                Dim rootNode As XmlNode = xmlDoc.DocumentElement
                If Not IsNothing(rootNode) Then
                    sLastUsed = rootNode.Attributes("lastUsed").Value
                End If
            End If
            Return sLastUsed
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Sub UpdateWebSiteHistory(updateMode As UpdateHistoryMode, sUrl As String, Optional webSitesList As ArrayList = Nothing)
        Try
            ' Recreate needs a list, and the other modes need a non-empty URL; otherwise the call
            ' returns without touching the file.
            If updateMode = UpdateHistoryMode.Recreate Then
                If IsNothing(webSitesList) Then
                    Exit Sub
                End If
            Else
                If Len(sUrl) = 0 Then
                    Exit Sub
                End If
            End If
            ' Creating the file first gives the load below a root element to work on.
            If Not File.Exists(WebSiteHistoryFileInclPath) Then
                CreateWebSitesHistoryFile()
            End If

            Dim reader = New XmlTextReader(WebSiteHistoryFileInclPath)
            reader.XmlResolver = Nothing
            Dim doc As New XmlDocument()
            Try
                doc.Load(reader)
            Finally
                ' Closing the reader in Finally releases the file before doc.Save rewrites the
                ' same path.
                reader.Close()
            End Try

            If updateMode = UpdateHistoryMode.Recreate Then
                For i As Integer = 0 To webSitesList.Count - 1
                    AddNewWebSiteNode(doc, CStr(webSitesList(i)))
                Next
            ElseIf updateMode = UpdateHistoryMode.AddNewAndUpdateLastUsed Then
                AddNewWebSiteNode(doc, sUrl)
            End If
            ' A given URL always becomes lastUsed. Otherwise Recreate uses the first list entry:
            ' list "x", "y" with an empty URL sets lastUsed to "x". An empty list at this point
            ' throws, and the outer Catch skips the save.
            If Len(sUrl) > 0 Then
                UpdateLastUsed(doc, sUrl)
            ElseIf updateMode = UpdateHistoryMode.Recreate Then
                UpdateLastUsed(doc, CStr(webSitesList(0)))
            End If
            ' Saving writes the whole document back over the file.
            doc.Save(WebSiteHistoryFileInclPath)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Skips empty URLs and any URL for which FindNodeByValue returns a node, then appends the new
    ''' element as the root's last child, so file order is insertion order. On an empty root,
    ''' LastChild is Nothing and InsertAfter places the node first, which is also its only position.
    ''' </summary>
    Private Shared Sub AddNewWebSiteNode(doc As XmlDocument, sUrl As String)
        Try
            If Len(sUrl) > 0 Then
                Dim existingNode As XmlNode = Client.Utils.XmlUtil.FindNodeByValue(doc, "webSites", "webSite", sUrl)
                If existingNode Is Nothing Then
                    Dim newElem As XmlElement = doc.CreateNode(XmlNodeType.Element, "webSite", "")
                    newElem.InnerText = sUrl
                    Dim rootNode As XmlNode = doc.DocumentElement
                    rootNode.InsertAfter(newElem, rootNode.LastChild)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' SetAttribute creates lastUsed or replaces its value; an empty URL leaves the attribute
    ''' unchanged.
    ''' </summary>
    Private Shared Sub UpdateLastUsed(doc As XmlDocument, sUrl As String)
        Try
            If Len(sUrl) > 0 Then
                Dim rootNode As XmlElement = doc.DocumentElement
                If Not IsNothing(rootNode) Then
                    rootNode.SetAttribute("lastUsed", sUrl)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
