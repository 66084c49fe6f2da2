Option Explicit On
Option Strict On

Imports System.IO
Imports System.Xml
Imports BrimeDor.Office.Client.Utils

Namespace Globalization

  ''' <summary>
  ''' The captions of the user's language, by term id. They come from the server
  ''' (docs/XMLDownload.aspx?Topic=Terms) and are kept in the data folder for the next start; a
  ''' term that is not loaded shows the caller's default text.
  ''' </summary>
  Public NotInheritable Class TermManager

    Private Const FILE_TERMS As String = "BrimeDor.Office.Terms.xml"
    Private Shared _terms As New TermCollection()
    Private Shared _language As String = "EN"

    Private Sub New()
    End Sub

    Public Shared Function GetString(ByVal id As Integer, ByVal defaultText As String) As String
      Dim text As String = Nothing
      If _terms.TryGetValue(id, text) AndAlso Not String.IsNullOrEmpty(text) Then Return text
      Return defaultText
    End Function

    Public Shared Function GetString(ByVal id As String, ByVal defaultText As String) As String
      Dim number As Integer
      If Integer.TryParse(id, number) Then Return GetString(number, defaultText)
      Return defaultText
    End Function

    ''' <summary>Chooses the language; the terms of another language are dropped.</summary>
    Public Shared Sub SetLanguage(ByVal language As String)
      If String.IsNullOrEmpty(language) OrElse String.Equals(language, _language, StringComparison.OrdinalIgnoreCase) Then Return
      _language = language
      _terms = New TermCollection()
    End Sub

    ''' <summary>Loads the terms kept in the data folder; False when there are none for the language.</summary>
    Public Shared Function GetTermsFromFile() As Boolean
      Dim fileName As String = Path.Combine(ApplicationRuntime.ApplicationDataDirectory, FILE_TERMS)
      If Not File.Exists(fileName) Then Return False
      Try
        Dim doc As New XmlDocument()
        doc.Load(fileName)
        If Not String.Equals(XmlUtil.GetAttributeValue("language", doc.DocumentElement), _language, StringComparison.OrdinalIgnoreCase) Then Return False
        Load(doc)
        Return True
      Catch ex As XmlException
        FileUtil.DeleteFile(fileName)
        Return False
      End Try
    End Function

    ''' <summary>Downloads the terms of the language from the server and keeps them in the data folder.</summary>
    Public Shared Sub GetTermsFromServer(ByVal url As String)
      Dim creator As New UrlCreator("XMLDownload.aspx")
      creator.Add("Topic", "Terms")
      creator.Add("Language", _language)
      Dim doc As XmlDocument = WebUtil.RetrieveXml(url & If(url.EndsWith("/"), "", "/") & "docs/" & creator.ToString())
      doc.DocumentElement.SetAttribute("language", _language)
      Load(doc)
      doc.Save(Path.Combine(ApplicationRuntime.ApplicationDataDirectory, FILE_TERMS))
    End Sub

    Private Shared Sub Load(ByVal doc As XmlDocument)
      Dim terms As New TermCollection()
      For Each node As XmlNode In doc.SelectNodes("/terms/term")
        Dim id As Integer
        If Integer.TryParse(XmlUtil.GetAttributeValue("id", node), id) Then terms(id) = node.InnerText
      Next
      _terms = terms
    End Sub

  End Class

End Namespace
