' Shared helpers for creating requests. IsRequestFieldSupported asks the default web site, by
' request id or by request type, for an XML list of request fields, turns the list into a yes/no
' answer and raises any error message the site returns. GetPrefilledDocumentRequestSettingData
' copies the values a DocumentData holds into named SettingData entries and skips empty ones,
' giving a collection of the type that RequestController.CreateRequest takes as optional URL
' parameters.
Imports Microsoft.Win32
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.Personalization
Imports System.Xml

Namespace OfficeModel.RequestModel
Public Class RequestHelper

#Region " Request Mapped Fields "

    ''' <summary>
    ''' Check if the request type used is supported, i.e, we have mapping fields set
    ''' </summary>
    ''' <param name="requestType"></param>
    ''' <returns>True if it is supported, False otherwise</returns>
    ''' <remarks></remarks>
    Public Shared Function IsRequestFieldSupported(ByVal requestType As Integer, Optional ByVal checkMandatoryOnly As Boolean = False) As Boolean
        ' Passes Nothing as the id so the private overload queries by type.
        Return IsRequestFieldSupported(Nothing, requestType, checkMandatoryOnly)
    End Function

    ''' <summary>
    ''' Check if the request type used is supported, i.e, we have mapping fields set
    ''' </summary>
    ''' <param name="requestID"></param>
    ''' <returns>True if it is supported, False otherwise</returns>
    ''' <remarks></remarks>
    Public Shared Function IsRequestFieldSupported(ByVal requestID As String, Optional ByVal checkMandatoryOnly As Boolean = False) As Boolean
        ' Passes type 0, which is ignored because a non-empty id takes precedence.
        Return IsRequestFieldSupported(requestID, 0, checkMandatoryOnly)
    End Function
    Private Shared Function IsRequestFieldSupported(ByVal RequestID As String, ByVal RequestType As Integer, Optional ByVal CheckMandatoryOnly As Boolean = False) As Boolean
        Dim url As String = OfficeCore.Setting.DefaultWebSite + "/docs/DocXMLWordMerge.aspx?Topic=OFFICEUNSUPPORTEDREQUESTFIELD"
        ' A Nothing or empty RequestID picks the type query: with RequestID "" and RequestType 5,
        ' the URL ends in "&RequestType=5"; with an id, the type is not sent at all.
        If String.IsNullOrEmpty(RequestID) Then
            url += String.Concat("&RequestType=", RequestType)
        Else
            url += String.Concat("&RequestID=", RequestID)
        End If
        Dim retrieveXML As XmlDocument = BrimeDor.Office.Client.Utils.WebUtil.RetrieveXml(url)
        ' When the reply carries an error message, its first child's text is raised as an
        ' Exception before any fields are read.
        Dim node As XmlNode = retrieveXML.SelectSingleNode("eCalvetro/Messages/Message/Error")
        If Not node Is Nothing Then
            Throw New System.Exception(node.FirstChild.Value)
        End If
        '' <Fields>
        ''  <Field Name="RequestNumber" Value="1002" />
        ''  <Field Name="RequestID" Value="2C82352C-BDC8-41B9-931D-392F056EC7A7" />
        ''  <Field Name="Description" Value="Testing Eoffice Integration" />
        ''  <Field Name="Status" Value="0" />
        '' </Fields>
        Dim NodeList As XmlNodeList = retrieveXML.SelectNodes("eCalvetro/Fields/Field")
        ' Without the mandatory check the answer is True only when the reply lists no Field
        ' elements at all; one or more fields gives False.
        If Not CheckMandatoryOnly Then
            ' Will check if any fields are mapped
            Return (NodeList.Count = 0)
        Else
            ' Will check if any mandatory field is not mapped
            For Each myXmlNode As XmlNode In NodeList
                ' The attribute text is compared to the number 1, so "1" matches; the first
                ' mandatory field returns False at once, and True falls through only if none is
                ' mandatory.
                If myXmlNode.Attributes("Mandatory").Value = 1 Then 'If attribute mandatory is equals 1 then return false (we do not map any mandatory field)
                    Return False
                End If
            Next
        End If
        Return True
    End Function

#End Region


#Region " Prefill "

    ''' <summary>
    ''' Each entry is added only when its source holds a value: a non-empty string, a Guid other
    ''' than Guid.Empty, or a number other than 0. The entry names differ from the DocumentData
    ''' properties, for example AccountID becomes CustomerID and Subject becomes Description.
    ''' </summary>
    Public Shared Function GetPrefilledDocumentRequestSettingData(ByVal documentData As DocumentData) As SettingDataCollection

        Try
            Dim prefilledCustomData As New SettingDataCollection
            With prefilledCustomData
                If Not String.IsNullOrEmpty(documentData.ProjectNumber) Then
                    Dim sdProjectNumber As New SettingData
                    sdProjectNumber.Name = "ProjectNumber"
                    sdProjectNumber.Value = (documentData.ProjectNumber)
                    .Add(sdProjectNumber)
                End If

                If Not String.IsNullOrEmpty(documentData.ItemCode) Then
                    Dim sdItemCode As New SettingData
                    sdItemCode.Name = "ItemCode"
                    sdItemCode.Value = (documentData.ItemCode)
                    .Add(sdItemCode)
                End If

                ' Guid values are stored as Guids, not text; CreateRequest turns each value into
                ' text with ToString before encoding it.
                If Not documentData.AccountID.Equals(Guid.Empty) Then
                    Dim sdAccountID As New SettingData
                    sdAccountID.Name = "CustomerID"
                    sdAccountID.Value = (documentData.AccountID)
                    .Add(sdAccountID)
                End If
                
                If Not documentData.TransactionID.Equals(Guid.Empty) Then
                    Dim sdTransactionID As New SettingData
                    sdTransactionID.Name = "FinancialEntryKey"
                    sdTransactionID.Value = (documentData.TransactionID)
                    .Add(sdTransactionID)
                End If
                
                ' ResourceID, OpportunityID and AssortmentID treat 0 as "not set", so an id of 0
                ' is never sent.
                If Not documentData.ResourceID = 0 Then
                    Dim sdResourceID As New SettingData
                    sdResourceID.Name = "EmployeeID"
                    sdResourceID.Value = (documentData.ResourceID)
                    .Add(sdResourceID)
                End If

                If Not documentData.AccountContactID.Equals(Guid.Empty) Then
                    Dim sdAccountContactID As New SettingData
                    sdAccountContactID.Name = "CustomerContactID"
                    sdAccountContactID.Value = (documentData.AccountContactID)
                    .Add(sdAccountContactID)
                End If

                If Not String.IsNullOrEmpty(documentData.Subject) Then
                    Dim sdSubject As New SettingData
                    sdSubject.Name = "Description"
                    sdSubject.Value = (documentData.Subject)
                    .Add(sdSubject)
                End If
                
                If Not String.IsNullOrEmpty(documentData.ItemSerialNumberCode) Then
                    Dim spItemSerialNumberCode As New SettingData
                    spItemSerialNumberCode.Name = "ItemNumberID"
                    spItemSerialNumberCode.Value = (documentData.ItemSerialNumberCode)
                    .Add(spItemSerialNumberCode)
                End If
                
                If Not documentData.OpportunityID = 0 Then
                    Dim sdOpportunityID As New SettingData
                    sdOpportunityID.Name = "OpportunityID"
                    sdOpportunityID.Value = (documentData.OpportunityID)
                    .Add(sdOpportunityID)
                End If
                
                If Not documentData.AssortmentID = 0 Then
                    Dim sdAssortmentID As New SettingData
                    sdAssortmentID.Name = "AssortmentID"
                    sdAssortmentID.Value = (documentData.AssortmentID)
                    .Add(sdAssortmentID)
                End If
                
                ' The two release bounds go out under ReleaseID and ReleaseID_2, so either can be
                ' sent without the other.
                If Not String.IsNullOrEmpty(documentData.ProductReleaseOn) Then
                    Dim sdProductReleaseOn As New SettingData
                    sdProductReleaseOn.Name = "ReleaseID"
                    sdProductReleaseOn.Value = (documentData.ProductReleaseOn)
                    .Add(sdProductReleaseOn)
                End If
                
                If Not String.IsNullOrEmpty(documentData.ProductReleaseTil) Then
                    Dim sdProductReleaseTil As New SettingData
                    sdProductReleaseTil.Name = "ReleaseID_2"
                    sdProductReleaseTil.Value = (documentData.ProductReleaseTil)
                    .Add(sdProductReleaseTil)
                End If
                
            End With

            Return prefilledCustomData
        Catch ex As Exception
            ' Any failure, including a Nothing documentData that throws at the first property
            ' read, is rethrown with this message and the original error kept as the inner
            ' exception.
            Throw New Exception("Fail to prefill entity with document request information.", ex)
        End Try

    End Function

#End Region

End Class
End Namespace
