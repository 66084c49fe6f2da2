' Finds the contact person for an email address through the CRM search page and maps the first
' result row into a ContactPersonData. The two-argument Retrieve checks a data source URL and
' stores it in _xmlURL before delegating. Otherwise Setting.DefaultWebSite is used and kept for
' later calls on the same instance. The email is normalized and must pass CheckEmailAddress before
' any request is sent.
Imports System.Xml

Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports OfficeCore

Namespace OfficeModel.DocumentModel

    Public Class ContactPersonDataLayer
        Inherits OfficeDataLayerBase

        Private _xmlURL As String
        Private _xmlDocument As New XmlDocument
        Private _xmlNodeList As XmlNodeList

        Public Function Retrieve(ByVal emailAddress As String, ByVal dataSourceURL As String) As ContactPersonData
            Try
                If StringUtil.IsValidURL(dataSourceURL) Then
                    _xmlURL = dataSourceURL
                    Return Retrieve(emailAddress)
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Function Retrieve(ByVal emailAddress As String) As ContactPersonData

            Try
                ' The normalized value replaces the argument, so the form that is checked next is
                ' also the one written into the query.
                emailAddress = StringUtil.ValidateEmailAddress(emailAddress)
                'Email
                If StringUtil.CheckEmailAddress(emailAddress) Then

                    'XML URL
                    If String.IsNullOrEmpty(_xmlURL) Then
                        _xmlURL = Setting.DefaultWebSite
                    End If

                    'Make sure that we have a slash before adding url portion
                    If _xmlURL.EndsWith("/") Then
                        _xmlURL = _xmlURL.TrimEnd("/")
                    End If

                    ' The query is built apart from _xmlURL, so a second lookup starts from the same
                    ' server address.
                    Dim xmlURL As String = _xmlURL & "/docs/CRMSearch.aspx?SCAction=1"
                    ' A page size of 1 asks for a single row, which is all the mapping below
                    ' reads.
                    xmlURL &= "&XML_PageSize=1"
                    xmlURL &= "&XMLOutput=1"
                    ' Only columns 3 to 6 are named here, yet Col1 and Col2 are read below as
                    ' AccountName and LastName, so those two depend on what the search returns in
                    ' the first positions.
                    xmlURL &= "&XML_MaxCols=6"
                    xmlURL &= "&XML_Col3=colAccountID"
                    xmlURL &= "&XML_Col4=colAccountCode"
                    xmlURL &= "&XML_Col5=colContactGuid"
                    xmlURL &= "&XML_Col6=colContactFullName"
                    xmlURL &= "&Contact_Main=0"
                    xmlURL &= "&Contact_Email=" & emailAddress
                    xmlURL &= "&Contact_Inactive=0"

                    'Load and Retrieve XML Result
                    _xmlDocument = WebUtil.RetrieveXml(xmlURL)

                    If _xmlDocument IsNot Nothing Then
                        _xmlNodeList = _xmlDocument.SelectNodes("/*/Rows/Row")

                        ' SelectNodes gives an empty list rather than Nothing when no row matches,
                        ' so an empty search falls through to Return Nothing.
                        If _xmlNodeList.Count > 0 Then
                            ' A missing Col element, or non-GUID text in Col3 or Col5, throws
                            ' here; that exception is rethrown to the caller instead of becoming
                            ' Nothing.
                            Return New ContactPersonData() With {.AccountName = _xmlNodeList.Item(0).SelectSingleNode("Col1").InnerText,
                                                                 .LastName = _xmlNodeList.Item(0).SelectSingleNode("Col2").InnerText,
                                                                 .AccountID = New Guid(_xmlNodeList.Item(0).SelectSingleNode("Col3").InnerText),
                                                                 .AccountCode = _xmlNodeList.Item(0).SelectSingleNode("Col4").InnerText,
                                                                 .ID = New Guid(_xmlNodeList.Item(0).SelectSingleNode("Col5").InnerText),
                                                                 .FullName = _xmlNodeList.Item(0).SelectSingleNode("Col6").InnerText}
                        End If

                    End If

                End If
            Catch ex As Exception
                Throw ex
            End Try

            ' Reached when the email fails the check, no XML document comes back, or the search
            ' returns no Row.
            Return Nothing
        End Function

    End Class

End Namespace
