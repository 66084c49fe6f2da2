' Looks up one account opportunity by its numeric ID and maps the reply's AccountOpportunity
' element into an AccountOpportunityData. The two-argument Retrieve checks a data source URL,
' stores it in _xmlURL and delegates to the one-argument Retrieve. When no URL was stored, that
' overload falls back to Setting.DefaultWebSite. It then builds the query, loads the XML and reads
' the Code, Description and AccountID attributes.
Imports System.Xml

Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports OfficeCore

Namespace OfficeModel.DocumentModel

    Public Class AccountOpportunityDataLayer
        Inherits OfficeDataLayerBase

        ''' <summary>
        ''' Shared by both Retrieve overloads and never cleared, so a URL set by either overload or
        ''' taken from the default stays in use for later calls on this instance.
        ''' </summary>
        Private _xmlURL As String
        Private _xmlDocument As New XmlDocument
        Private _xmlNode As XmlNode
        Private _xmlNodeList As XmlNodeList

        Public Function Retrieve(ByVal opportunityID As Integer, ByVal dataSourceURL As String) As AccountOpportunityData
            Try
                If StringUtil.IsValidURL(dataSourceURL) Then
                    _xmlURL = dataSourceURL
                    Return Retrieve(opportunityID)
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Function Retrieve(ByVal opportunityID As Integer) As AccountOpportunityData

            Try
                'Opportunity ID
                If opportunityID > 0 Then
                    'XML URL
                    If String.IsNullOrEmpty(_xmlURL) Then
                        _xmlURL = Setting.DefaultWebSite
                    End If

                    'Make sure that we have a slash before adding url portion
                    If _xmlURL.EndsWith("/") Then
                        ' TrimEnd removes every trailing slash, so "server//" becomes "server" and
                        ' appending "/docs/..." never produces a double slash.
                        _xmlURL = _xmlURL.TrimEnd("/")
                    End If

                    ' The query is built apart from _xmlURL, so a second lookup starts from the same
                    ' server address.
                    Dim xmlURL As String = _xmlURL & "/docs/DocXMLWordMerge.aspx?Topic=GETACCOUNTOPPORTUNITY"
                    xmlURL &= "&OpportunityId=" & opportunityID

                    'Load and Retrieve XML Result
                    _xmlDocument = WebUtil.RetrieveXml(xmlURL)

                    If _xmlDocument IsNot Nothing Then

                        _xmlNode = _xmlDocument.SelectSingleNode("zenveRex/AccountOpportunity")
                        If _xmlNode IsNot Nothing Then
                            ' New Guid throws if the AccountID attribute is not GUID text; that
                            ' exception is rethrown to the caller rather than turned into Nothing.
                            Return New AccountOpportunityData() With {.Code = XmlUtil.GetAttributeValue("Code", _xmlNode),
                                                                     .Description = XmlUtil.GetAttributeValue("Description", _xmlNode),
                                                                     .AccountID = New Guid(DirectCast(XmlUtil.GetAttributeValue("AccountID", _xmlNode), String))}
                        End If

                    End If

                End If
            Catch ex As Exception
                Throw ex
            End Try

            ' Reached when the ID is zero or negative, no XML document comes back, or
            ' zenveRex/AccountOpportunity matches no node.
            Return Nothing
        End Function

    End Class

End Namespace
