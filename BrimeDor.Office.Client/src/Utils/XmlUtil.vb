Option Explicit On
Option Strict On

Imports System.IO
Imports System.Text
Imports System.Xml

Namespace Utils

  Public NotInheritable Class XmlUtil

    Private Sub New()
    End Sub

    ''' <summary>
    ''' A StringWriter that reports the given encoding, so the XML declaration written through it
    ''' names that encoding instead of UTF-16.
    ''' </summary>
    Public Class StringWriterWithEncoding
      Inherits StringWriter

      Private ReadOnly _encoding As Encoding

      Public Sub New(ByVal encoding As Encoding)
        _encoding = encoding
      End Sub

      Public Overrides ReadOnly Property Encoding As Encoding
        Get
          Return _encoding
        End Get
      End Property
    End Class

    ''' <summary>
    ''' The value of the node's attribute, or defaultValue when the node or the attribute is
    ''' missing.
    ''' </summary>
    Public Shared Function GetAttributeValue(ByVal name As String, ByVal node As XmlNode, Optional ByVal defaultValue As String = "") As String
      If node Is Nothing OrElse node.Attributes Is Nothing Then Return defaultValue
      Dim attribute As XmlAttribute = node.Attributes(name)
      If attribute Is Nothing Then Return defaultValue
      Return attribute.Value
    End Function

    ''' <summary>
    ''' The inner text of the node's child element, else the value of its attribute of that name
    ''' (the plug-in list keeps a plug-in's long name as an attribute), else an empty string.
    ''' </summary>
    Public Shared Function GetNodeValue(ByVal node As XmlNode, ByVal childName As String) As String
      If node Is Nothing Then Return String.Empty
      Dim child As XmlNode = node.SelectSingleNode(childName)
      If child Is Nothing Then Return GetAttributeValue(childName, node, String.Empty)
      Return child.InnerText
    End Function

    ''' <summary>
    ''' The first child element named childName, under an element named parentName, whose text
    ''' equals value (ignoring case); Nothing when none does.
    ''' </summary>
    Public Shared Function FindNodeByValue(ByVal doc As XmlDocument, ByVal parentName As String, ByVal childName As String, ByVal value As String) As XmlNode
      For Each node As XmlNode In doc.SelectNodes("//" & parentName & "/" & childName)
        If String.Equals(node.InnerText, value, StringComparison.OrdinalIgnoreCase) Then Return node
      Next
      Return Nothing
    End Function

  End Class

End Namespace
