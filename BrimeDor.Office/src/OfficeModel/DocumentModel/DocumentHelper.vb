Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Common.Structures
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.OfficeModel.DocumentModel.Interfaces
Imports BrimeDor.Office.OfficeModel.PlugInModel
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.Exceptions
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml

Namespace OfficeModel.DocumentModel
    Public Class DocumentHelper

        ''' <summary>
        ''' Key under which OpenDocument stores, in the UI helper's item store, whether that open
        ''' call checked the document out itself.
        ''' </summary>
        Public Const CheckedOutFromOA As String = "CheckedOutFromOA"


        ''' <summary>
        ''' Builds the helper with Activator.CreateInstance, which needs a public parameterless
        ''' constructor. Any type that does not derive from OfficeUIHelper is rejected with
        ''' NotSupportedException, so a wrong type fails here rather than at a later cast.
        ''' </summary>
        Friend Shared Function GetOfficeUIHelper(ByVal uiHelperType As Type) As OfficeUIHelper
            Dim instance = Activator.CreateInstance(uiHelperType)
            If Not TypeOf instance Is OfficeUIHelper Then
                Throw New NotSupportedException("uiHelperType")
            End If

            Return DirectCast(instance, OfficeUIHelper)
        End Function

        ''' <summary>
        ''' Maps the host application to its document helper. Any application type not listed yields
        ''' Nothing, so callers must check the result before using it.
        ''' </summary>
        Friend Shared Function GetOfficeDocumentHelper(ByVal officeApplicationType As OfficeApplicationType) As IOfficeDocumentHelper
            Select Case officeApplicationType
                Case OfficeApplicationType.OutlookMail
                    Return New OutlookDocumentHelper()
                Case OfficeApplicationType.Word
                    Return New WordDocumentHelper()
                Case OfficeApplicationType.Excel
                    Return New ExcelDocumentHelper()
                Case OfficeApplicationType.PowerPoint
                    Return New PowerPointDocumentHelper()
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Returns True only when OfficeCore.DoLogIn reports success. Any exception it throws is
        ''' swallowed and also gives False.
        ''' </summary>
        Friend Shared Function DoLogIn(ByRef uiHelper As OfficeUIHelper) As Boolean
            If (uiHelper Is Nothing) Then
                Throw New ArgumentNullException("uiHelper")
            End If

            Try
                If OfficeCore.DoLogIn() Then
                    Return True
                End If
            Catch ex As Exception
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Blocks the employee self-service licence. The user sees the standard licence error, the
        ''' UI helper is told through LicenseCheckFailed, and False is returned; every other licence
        ''' type passes with True.
        ''' </summary>
        Friend Shared Function CheckESSLicense(ByRef uiHelper As OfficeUIHelper) As Boolean

            If OfficeCore.Resource.UserLicenseType = BrimeDor.Office.Personalization.UserLicenseType.EmployeeSelfService Then
                OfficeUIHelper.ShowMessage(OfficeCore.Term.String(35916, "You are not able to make use of this functionality, because of the license type linked to your resource card."), OfficeUIHelper.MessageType.[Error], False)
                uiHelper.LicenseCheckFailed()
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Same pattern as CheckESSLicense, but rejects the Business and CRM licence types. Both
        ''' comparisons are evaluated, because Or does not short-circuit.
        ''' </summary>
        Friend Shared Function CheckBusinessLicense(ByRef uiHelper As OfficeUIHelper) As Boolean

            If OfficeCore.Resource.UserLicenseType = BrimeDor.Office.Personalization.UserLicenseType.Business Or OfficeCore.Resource.UserLicenseType = BrimeDor.Office.Personalization.UserLicenseType.CRM Then
                OfficeUIHelper.ShowMessage(OfficeCore.Term.String(35916, "You are not able to make use of this functionality, because of the license type linked to your resource card."), OfficeUIHelper.MessageType.[Error], False)
                uiHelper.LicenseCheckFailed()
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Asks the application helper for its default document type and hands it to
        ''' GetDocumentDataWithDefaults, so a helper that answers 0 yields a blank DocumentData.
        ''' </summary>
        Friend Shared Function GetDocumentDataWithDefaultType(ByRef uiHelper As OfficeUIHelper, ByRef officeHelper As IOfficeDocumentHelper) As DocumentData
            Dim defaultDocumentType As Integer = officeHelper.GetDefaultDocumentType(uiHelper)
            Return GetDocumentDataWithDefaults(defaultDocumentType)
        End Function

        ''' <summary>
        ''' Builds a new DocumentData for a type. The type is first test-loaded, then the server
        ''' defaults for it are fetched, and finally the view-rights and owner settings are copied
        ''' from its type definition. With type 0 no server call is made at all.
        ''' </summary>
        Friend Shared Function GetDocumentDataWithDefaults(ByVal type As Integer) As DocumentData
            If type = 0 Then
                Return New DocumentData
            End If

            Dim data As New DocumentData

            'Set to force the type changed routine to run
            data.EnableDocumentTypeAutoRetrieval = True
            data.Type = 0
            ' Resetting to 0 first makes this assignment a real change even if the record already
            ' had this type. When the type-change routine can't load the type, Type reads back as
            ' 0, which the next check uses to stop early.
            data.Type = type

            ' If the type can't be loaded, the half-built record with Type 0 is returned instead
            ' of server defaults.
            If data.Type = 0 Then
                Return data
            End If

            'get rest of the default settings if the type is loaded
            data = DocumentBusinessLayer.RetrieveNewDocumentWithDefaults(type)
            ' The retrieved record replaces data, so the reset-and-set step is repeated on it to
            ' load the TypeDefinition that the block below reads.
            data.EnableDocumentTypeAutoRetrieval = True
            data.Type = 0
            data.Type = type

            If data.TypeDefinition IsNot Nothing Then
                'Determine view rights
                data.ViewRightsType = data.TypeDefinition.ViewRightsType
                data.ViewRightsTypeValue = data.TypeDefinition.ViewRightsTypeValue
                data.ViewRightTypeRoleLevel = data.TypeDefinition.ViewRightTypeRoleLevel
                data.ViewRightTypeRoleRefPoint = data.TypeDefinition.ViewRightTypeRoleReferencePoint

                'Determine Owner
                data.OwnerType = data.TypeDefinition.EditRightsType
                ' The type's edit rights become the document's owner settings: EditRightsType goes
                ' into OwnerType, and the role level and reference point follow it.
                data.OwnerTypeValue = data.TypeDefinition.EditRightsTypeValue
                data.OwnerTypeRoleLevel = data.TypeDefinition.EditRightTypeRoleLevel
                data.OwnerTypeRoleRefPoint = data.TypeDefinition.EditRightTypeRoleReferencePoint

                'If the owner type is 0, then fill in the owner too
                If data.OwnerType = 0 Then
                    ' With OwnerType 0 the owner itself comes from the type definition, and the
                    ' full name is cleared so it no longer describes an earlier owner.
                    data.Owner = data.TypeDefinition.EditRightsOwner
                    data.OwnerFullname = ""
                End If
            End If

            Return data
        End Function

        ''' <summary>
        ''' Copies saved quick-save values onto data by reflection. Each dictionary key names a
        ''' public instance property, and keys without such a property are ignored. Guid properties
        ''' are parsed from the stored text, and all other values are assigned as stored. A Nothing
        ''' template leaves data untouched.
        ''' </summary>
        Friend Shared Sub PopulateQuickSaveTemplateValues(ByRef data As DocumentData, ByVal userQuickSaveTemplate As Dictionary(Of String, Object))

            If userQuickSaveTemplate Is Nothing Then
                Exit Sub
            End If
            ' A missing record, or one without a positive type, is replaced by a fresh
            ' DocumentData. Because data is ByRef, the caller's variable then points at the new
            ' object.
            If data Is Nothing OrElse data.Type <= 0 Then
                data = New DocumentData
                data.EnableDocumentTypeAutoRetrieval = True
            End If

            Dim pinfo As Reflection.PropertyInfo
            Dim dataType As Type = data.GetType()
            Dim key As String

            For Each item As KeyValuePair(Of String, Object) In userQuickSaveTemplate
                key = item.Key
                ' GetProperty is called without IgnoreCase, so the key must match the property
                ' name exactly. For example, key Subject with value Minutes sets data.Subject to
                ' Minutes, while key subject is skipped.
                pinfo = dataType.GetProperty(key, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)

                If pinfo IsNot Nothing Then
                    Select Case pinfo.PropertyType.FullName
                        Case "System.Guid"
                            ' Empty or missing text leaves the Guid property unchanged. Otherwise
                            ' New Guid parses it, and text that isn't a valid Guid throws
                            ' FormatException to the caller.
                            If Not String.IsNullOrEmpty(CStr(item.Value)) Then
                                pinfo.SetValue(data, New Guid(Convert.ToString(item.Value)), Nothing)
                            End If
                        Case "System.String"
                            ' Both branches store the value: non-empty text goes in through
                            ' ToString, while an empty string or Nothing is passed straight
                            ' through.
                            If Not String.IsNullOrEmpty(CStr(item.Value)) Then
                                pinfo.SetValue(data, item.Value.ToString(), Nothing)
                            Else
                                pinfo.SetValue(data, item.Value, Nothing)
                            End If
                        Case Else
                            ' Other property types get the raw object, so its runtime type must
                            ' already fit the property, or SetValue throws ArgumentException.
                            pinfo.SetValue(data, item.Value, Nothing)
                    End Select
                End If
            Next

            'Only stores one corporate tag in the quicksave template.
            If userQuickSaveTemplate.ContainsKey("CorporateTagsName") Then
                ' This runs after the loop, so CorporateTagsName wins over any CorporateTags key
                ' handled in the loop.
                data.CorporateTags = CStr(userQuickSaveTemplate("CorporateTagsName"))
            End If

        End Sub

        ''' <summary>
        ''' Readies data for a save. An existing record is re-checked against the server and loses
        ''' its type, content and identity when the type is no longer usable. A missing or unlinked
        ''' record is rebuilt from the default type and the quick-save template. Afterwards the
        ''' resource, server URL and assortment flag are filled in. Every path that doesn't throw
        ''' returns True.
        ''' </summary>
        Friend Shared Function PrepareDocumentData(ByRef uiHelper As OfficeUIHelper, ByRef officeHelper As IOfficeDocumentHelper, ByRef data As DocumentData, ByRef saveMethod As SaveMethod) As Boolean
            If (uiHelper Is Nothing) Then
                Throw New ArgumentNullException("uiHelper")
            End If

            'Check if Document is already linked to Synergy Enterprise
            If ((data IsNot Nothing) _
              AndAlso ((Not data.ID.Equals(Guid.Empty)) OrElse (data.DocumentNumber > 0))) Then
                ' Only records that carry a server URL are verified. The lookup by ID is tried
                ' before the lookup by number, and any server error sets the saved-on-server flag
                ' to False instead of reaching the caller.
                If Not String.IsNullOrEmpty(data.ServerURL) Then

                    Try
                        If Not data.ID.Equals(Guid.Empty) Then
                            ' The document counts as saved when the returned record has a
                            ' non-empty ID, or a positive number in the number-based lookup.
                            data.IsSavedToSynergy = (Not DocumentBusinessLayer.RetrieveDocumentByDocumentId(data.ID).ID.Equals(Guid.Empty))
                        ElseIf (data.DocumentNumber > 0) Then
                            data.IsSavedToSynergy = (DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(data.DocumentNumber).DocumentNumber > 0)
                        Else
                            data.IsSavedToSynergy = False
                        End If
                    Catch ex As Exception
                        data.IsSavedToSynergy = False
                    End Try
                End If
                ' Records whether the type attached to data can still be used; when it can't, the
                ' record is stripped below.
                Dim clearCurrentDocument As Boolean = False

                If data.TypeDefinition Is Nothing Then
                    'If the type is retrieved, then this will load the type definition and populate additional settings.
                    'If the type is new, it will clear some settings.
                    Dim documentType As Integer = data.Type
                    data.EnableDocumentTypeAutoRetrieval = True
                    data.Type = 0
                    data.Type = documentType

                    'If the retrieval failed (type does not exist,...), then erase the document data.
                    clearCurrentDocument = (data.Type = 0)
                Else
                    ' A loaded definition is unusable when ManualEntry is anything other than "A"
                    ' or the type is inactive.
                    Dim invalidType As Boolean = (data.TypeDefinition.ManualEntry <> "A" OrElse Not data.TypeDefinition.Active)
                    clearCurrentDocument = (invalidType)
                End If

                If clearCurrentDocument Then
                    ' Clearing ID and number as well means the record no longer refers to any
                    ' server document, so the test at the top of this method would now treat it as
                    ' new.
                    data.ClearDocumentType()
                    data.DocumentBody = New FileDetail
                    data.DocumentBodyImages = New List(Of FileDetail)
                    data.Attachments = New List(Of FileDetail)
                    data.ID = Guid.Empty
                    data.DocumentNumber = 0
                End If

            Else
                'We have a new document
                data = DocumentHelper.GetDocumentDataWithDefaultType(uiHelper, officeHelper)

                'Check if there is usersetting template to populate the new document
                If (officeHelper.GetQuickSaveTemplate(uiHelper) IsNot Nothing) Then
                    ' The record is passed ByRef. If the default type was 0, it is replaced by a
                    ' fresh DocumentData before the template values are copied.
                    DocumentHelper.PopulateQuickSaveTemplateValues(data, officeHelper.GetQuickSaveTemplate(uiHelper))
                End If

                ' A new record always starts with an empty body, no body images and no
                ' attachments.
                data.DocumentBody = New FileDetail
                data.DocumentBodyImages = New List(Of FileDetail)
                data.Attachments = New List(Of FileDetail)

            End If

            ' For self-service users the resource is set to the logged-in user on both paths,
            ' overriding template or stored values.
            If OfficeCore.Resource.UserLicenseType = BrimeDor.Office.Personalization.UserLicenseType.EmployeeSelfService Then
                data.ResourceID = OfficeCore.Resource.ResourceID
                data.ResourceFullName = OfficeCore.Resource.FullName
            End If

            ' A record without a server URL takes the application context's URL, with a trailing
            ' slash appended when it lacks one.
            If String.IsNullOrEmpty(data.ServerURL) Then
                data.ServerURL = ApplicationContext.Current.ServerUrl
                If (Not data.ServerURL.EndsWith("/")) Then
                    data.ServerURL &= "/"
                End If
            End If

            'The assortment ID should always been set (even if it's to 0).
            If data.AssortmentID = 0 AndAlso Not String.IsNullOrEmpty(data.AssortmentDescription) Then
                data.SetDirty("AssortmentID", True)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Refreshes only the six check-in/check-out fields of data from the server copy with the
        ''' same ID and version, leaving every other field, including unsaved edits, as it is.
        ''' Nothing or a record with an empty ID is a no-op.
        ''' </summary>
        Friend Shared Sub UpdateCheckInCheckOutStatus(ByRef data As DocumentData)
            If (data Is Nothing) Then
                Exit Sub
            End If
            If (data.ID.Equals(Guid.Empty)) Then
                Exit Sub
            End If

            Dim refreshData As DocumentData = DocumentBusinessLayer.RetrieveDocumentByDocumentId(data.ID, data.Version)

            data.AllowToCheckIn = refreshData.AllowToCheckIn
            data.AllowToCheckOut = refreshData.AllowToCheckOut
            data.CheckedOut = refreshData.CheckedOut
            data.CheckedOutBy = refreshData.CheckedOutBy
            data.CheckedOutByName = refreshData.CheckedOutByName
            data.CheckInOutMode = refreshData.CheckInOutMode
        End Sub

        ''' <summary>
        ''' Offers to check data in. With silent True it checks in without asking; otherwise the
        ''' user is asked. Nothing data throws a plain Exception, and every other path returns True.
        ''' </summary>
        Friend Shared Function CheckInDocument(ByRef data As DocumentData, Optional ByVal silent As Boolean = False) As Boolean
            If data Is Nothing Then
                Throw New Exception("data")
            End If

            ' This shortcut applies only when a definition exists and has UseOwner off; a missing
            ' TypeDefinition does not take it.
            If data.TypeDefinition IsNot Nothing AndAlso Not data.TypeDefinition.UseOwner Then
                Return True
            End If

            'Get update to date information
            UpdateCheckInCheckOutStatus(data)

            ' An empty VersionToDealWith is filled from Version before the server calls below.
            If String.IsNullOrEmpty(data.VersionToDealWith) Then
                data.VersionToDealWith = data.Version
            End If

            'If the current user is not owner and is also not admin and the document has been checked out by another user,
            'then No point in asking to check in
            'Case 38096: Document does not have to be checked out, if Use owner checkbox of document type is not checked
            If (data.AllowToCheckIn OrElse data.AllowToCheckOut) Then

                ' When only AllowToCheckOut is set, nothing is checked in and only the status is
                ' refreshed.
                If data.AllowToCheckIn Then
                    If silent Then
                        'Do automatic check in
                        DocumentBusinessLayer.CheckInDocument(data)
                    Else
                        If (OfficeUIHelper.ShowMessage(OfficeCore.Term.String(35770, "Check in document?"), _
                                        OfficeUIHelper.MessageType.Question, False) = DialogResult.Yes) Then
                            'Do manual check in
                            DocumentBusinessLayer.CheckInDocument(data)
                        End If
                    End If
                End If
                ' Refreshing after the check-in, or after the user declined, keeps AllowToCheckIn
                ' and the other flags in step with the server.
                UpdateCheckInCheckOutStatus(data)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Decides whether a save may go ahead under the check-out rules, and reports through
        ''' silentCheckin whether the document should later be checked in without a prompt. Only
        ''' saves over an existing, server-saved, non-mail document whose VersionType isn't "M" are
        ''' checked. Everything else returns True at once, as do types without UseOwner.
        ''' </summary>
        Friend Shared Function CheckOutDocument(ByRef data As DocumentData, ByVal saveMethod As SaveMethod, ByVal saveAsMode As SaveAsModes, ByRef silentCheckin As Boolean) As Boolean
            If (data Is Nothing) Then
                Throw New ArgumentNullException("data")
            End If

            If data.TypeDefinition IsNot Nothing AndAlso Not data.TypeDefinition.UseOwner Then
                Return True
            End If

            'If SaveAs New document or new version document, bypass Check in process
            If (data.IsSavedToSynergy _
                AndAlso (Not data.IsMailDocument) _
                AndAlso (saveAsMode = SaveAsModes.ExistingDocument) _
                AndAlso (data.VersionType <> "M")) Then
                'Get latest data
                UpdateCheckInCheckOutStatus(data)
                'If the current user is not owner and is also not admin and the document has not been checked out,
                'then No point in asking to check OUT

                If data.AllowToCheckOut Then
                    ' Not yet checked out: the save continues only if the user agrees to check it
                    ' out now. The result is then whatever the server allows afterwards, and No
                    ' cancels the save with False.
                    Dim msgStrBuilder As New StringBuilder
                    msgStrBuilder.Append(OfficeCore.Term.String(35924, "The document has not been checked out."))
                    msgStrBuilder.Append(ControlChars.NewLine)
                    msgStrBuilder.Append(OfficeCore.Term.String(35925, "Continue saving?"))

                    If (OfficeUIHelper.ShowMessage(msgStrBuilder.ToString(), OfficeUIHelper.MessageType.Question, False) = DialogResult.Yes) Then
                        DocumentBusinessLayer.CheckOutDocument(data)
                        UpdateCheckInCheckOutStatus(data)
                        ' The check-out succeeded when the refreshed record lets this user check
                        ' in. The same value therefore both allows the save and asks for a silent
                        ' check-in later.
                        silentCheckin = data.AllowToCheckIn
                        Return data.AllowToCheckIn
                    End If

                    'Save is cancelled
                    Return False
                End If

                ' Administrators may save over a document another user has checked out (with a
                ' date set) if they confirm; the answer becomes both silentCheckin and the result.
                ' Every other admin case falls through to True.
                If (OfficeCore.Resource.IsAdmin) Then
                    'Logged in user is an administrator
                    'Document is checked out by another user
                    If ((data.AllowToCheckIn) AndAlso (data.CheckedOutBy > 0)) Then
                        'If document is checked out by another user and not by a specific date
                        If ((Not data.CheckedOut.Equals(Date.MinValue)) AndAlso _
                            (data.CheckedOutBy <> OfficeCore.Resource.ResourceID)) Then
                            ' The message is built as: term, space, check-out date, space, By,
                            ' colon and the holder's name (see BuildCheckOutMessage), then a
                            ' period and the Continue saving? question.
                            Dim msgStr As String = OfficeCore.Term.String(36593, "This document has been checked out since")
                            msgStr = BuildCheckOutMessage(msgStr, data) & ". "
                            msgStr &= OfficeCore.Term.String(35925, "Continue saving?")
                            silentCheckin = (OfficeUIHelper.ShowMessage(msgStr, OfficeUIHelper.MessageType.Question, False) = DialogResult.Yes)
                            Return silentCheckin
                        End If
                    End If
                Else
                    'Logged in user is NOT an administrator
                    'Check if document is already checked out by another user
                    If Not data.AllowToCheckIn Then
                        'Document is NOT checked out yet
                        If data.CheckedOutBy > 0 Then
                            'Document is checked out by another user and not by a specific date
                            If Not data.CheckedOut.Equals(Date.MinValue) Then
                                'If the current user = checked out by, then there is no need to show this message
                                If (OfficeCore.Resource.ResourceID = data.CheckedOutBy) Then
                                    'Do Nothing
                                Else    'Show message that document is already checked out by another user
                                    ' A non-admin can't save over another user's dated check-out:
                                    ' the message names the date and holder, and the save is
                                    ' refused. When the holder is this user, or there is no holder
                                    ' or no date, the code falls through to True.
                                    OfficeUIHelper.ShowMessage(BuildCheckOutMessage(data), OfficeUIHelper.MessageType.Information, False)
                                    Return False
                                End If
                            End If
                        End If
                    Else
                        'Document is already checked out
                        If ((data.CheckedOutBy > 0)) Then
                            'If document is checked out by another user and not by a specific date
                            If ((Not data.CheckedOut.Equals(Date.MinValue)) AndAlso _
                                (data.CheckedOutBy <> OfficeCore.Resource.ResourceID)) Then
                                ' This user may check in although another user holds the
                                ' check-out. On Yes the document is checked in and then checked
                                ' out again through the server, with a refresh after each call so
                                ' AllowToCheckIn reflects the final state.
                                Dim msgStr As String = OfficeCore.Term.String(36593, "This document has been checked out since")
                                msgStr = BuildCheckOutMessage(msgStr, data) & ". "
                                msgStr &= OfficeCore.Term.String(35925, "Continue saving?")
                                If (OfficeUIHelper.ShowMessage(msgStr, OfficeUIHelper.MessageType.Question, False) = DialogResult.Yes) Then
                                    'Checkin the saved version
                                    DocumentBusinessLayer.CheckInDocument(data)
                                    UpdateCheckInCheckOutStatus(data)
                                    DocumentBusinessLayer.CheckOutDocument(data)
                                    UpdateCheckInCheckOutStatus(data)
                                    'Force associated document to be checked in
                                    silentCheckin = data.AllowToCheckIn
                                End If
                                ' On No, silentCheckin keeps the value the caller passed in, and
                                ' that value is also the result. A caller that passes False
                                ' therefore cancels the save.
                                Return silentCheckin
                            End If
                        End If
                    End If
                End If
            End If

            ' Reached when no branch above decided, for example an administrator saving a document
            ' nobody else has checked out.
            Return True
        End Function

        ''' <summary>
        ''' Turns each Attachment into a FileDetail by splitting its Name into file name and
        ''' directory; the extension is copied, and the size is converted to Integer. An empty list
        ''' gives an empty list, and Nothing throws.
        ''' </summary>
        Friend Shared Function ConvertAttachmentListToFileDetailList(ByVal attachments As List(Of Attachment)) As List(Of FileDetail)

            If (attachments Is Nothing) Then
                Throw New ArgumentNullException("attachments")
            End If

            Dim fileDetailList As New List(Of FileDetail)
            For Each item As Attachment In attachments
                ' For a Name of C:\Temp\report.pdf, Filename becomes report.pdf and FilePath
                ' becomes C:\Temp. A bare name gives an empty FilePath.
                fileDetailList.Add(New FileDetail() With {.Filename = Path.GetFileName(item.Name), .FileExtension = item.Extension, .FilePath = Path.GetDirectoryName(item.Name), .FileSize = CType(item.Size, Integer)})
            Next

            Return fileDetailList
        End Function

        ''' <summary>
        ''' Builds Attachment objects by feeding each detail's full path into a throwaway
        ''' AttachmentControl, then returns what that control reports as its selected attachments.
        ''' </summary>
        Friend Shared Function ConvertFileDetailListToAttachmentList(ByVal attachments As List(Of FileDetail)) As List(Of Attachment)

            If (attachments Is Nothing) Then
                Throw New ArgumentNullException("attachments")
            End If

            Dim tempAttachmentControl As New AttachmentControl
            tempAttachmentControl.ShowCheckBoxes = False
            For Each detail As FileDetail In attachments
                tempAttachmentControl.AddAttachment(detail.FileFullPathAndFilename)
            Next

            Return tempAttachmentControl.GetSelectedAttachments
        End Function

        ''' <summary>
        ''' Asks the server's XML download page whether a document with this number (HID) exists,
        ''' optionally narrowed by version and type ID. A missing url or number throws before the
        ''' request. Any failure during the request shows an error and returns False, so False
        ''' covers both not found and couldn't check.
        ''' </summary>
        Friend Shared Function CheckDocumentExistInServer(ByVal url As String, ByVal documentHumanID As String, Optional ByVal version As String = Nothing, Optional ByVal documentType As String = Nothing) As Boolean

            If (String.IsNullOrEmpty(url) OrElse String.IsNullOrEmpty(documentHumanID)) Then
                Throw New Exception("Unable check whether document is exist or not.")
            End If

            Try
                Dim sbURL As New StringBuilder(url)
                ' The page path is appended after exactly one slash; a base that already ends with
                ' / is not doubled.
                If Not sbURL.ToString.EndsWith("/") Then
                    sbURL.Append("/")
                End If
                sbURL.Append("docs/XMLDownload.aspx?Topic=Documents")
                sbURL.Append("&PN_1=Action&PV_1=")
                ' The query uses numbered name/value pairs. Version and type ID are added only
                ' when given, and they are trimmed first.
                sbURL.Append(8)
                sbURL.Append("&PN_2=HID&PV_2=")
                sbURL.Append(documentHumanID)
                If Not String.IsNullOrEmpty(version) Then
                    sbURL.Append("&PN_3=Version&PV_3=")
                    sbURL.Append(Trim(version))
                End If
                If Not String.IsNullOrEmpty(documentType) Then
                    sbURL.Append("&PN_4=TypeID&PV_4=")
                    sbURL.Append(Trim(documentType))
                End If

                Dim documentXML As New XmlDocument
                documentXML = WebUtil.RetrieveXml(sbURL.ToString)
                ' The document exists when at least one Document element sits under a Documents
                ' element directly below the root.
                Dim nodeList As XmlNodeList = documentXML.SelectNodes("/*/Documents/Document")
                If (nodeList IsNot Nothing _
                   AndAlso nodeList.Count > 0) Then
                    ' Before True is returned, the same XML is scanned for another user's
                    ' check-out. That step only shows a message and doesn't change the result.
                    UpdateDocumentCheckInCheckOutStatus(documentXML)
                    Return True 'document exist
                End If

                Return False 'document does not exist
            Catch ex As Exception
                OfficeUIHelper.ShowMessage("Unable check whether document is exist or not: " & ex.Message, OfficeUIHelper.MessageType.Error, True)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Convenience overload. It takes the server URL from data, or from the application context
        ''' when that is empty, and the number, version and type from data. Type is always passed as
        ''' text, so a type of 0 still adds a TypeID=0 filter to the query. A missing URL or a
        ''' number of 0 throws.
        ''' </summary>
        Friend Shared Function CheckDocumentExistInServer(ByVal data As DocumentData) As Boolean

            If (data Is Nothing) Then
                Throw New ArgumentNullException("data")
            End If

            Dim serverURL As String = data.ServerURL

            If (String.IsNullOrEmpty(serverURL)) Then
                serverURL = ApplicationContext.Current.ServerUrl
            End If
            If (String.IsNullOrEmpty(serverURL)) Then
                Throw New ArgumentNullException("serverURL")
            End If

            If (data.DocumentNumber = 0) Then
                Throw New ArgumentOutOfRangeException("documentHID")
            End If

            Return CheckDocumentExistInServer(serverURL, CType(data.DocumentNumber, String), data.Version, CType(data.Type, String))
        End Function

        ''' <summary>
        ''' Fixes the temp locations for a save. filePath is the temporary save folder with a
        ''' trailing backslash, and fileName is Page for Word and empty otherwise. fileFolderPath is
        ''' filePath + fileName + _files\, created if missing: &lt;temp&gt;\Page_files\ for Word and
        ''' &lt;temp&gt;\_files\ for other hosts. It returns True on every path.
        ''' </summary>
        Friend Shared Function GetFileAndFolderPath(ByRef uiHelper As OfficeUIHelper, ByRef filePath As String, ByRef fileName As String, ByRef fileFolderPath As String) As Boolean

            If uiHelper.OfficeApplicationType = OfficeApplicationType.Word Then
                fileName = "Page"
            Else
                fileName = String.Empty
            End If

            'Get TEMP path
            filePath = OfficeCore.GetDocumentTemporarySavePath("")
            If (Not filePath.EndsWith("\")) Then
                filePath &= "\"
            End If

            fileFolderPath = filePath & fileName & "_files\"

            If (Not Directory.Exists(fileFolderPath)) Then
                Directory.CreateDirectory(fileFolderPath)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Derives a short attachment file name from the document subject. GetValidDocumentSubject
        ''' trims and cuts it, semicolons and colons are dropped, and the result is cut to the
        ''' configured length and trimmed. Any exception yields Nothing.
        ''' </summary>
        Friend Shared Function GetValidAttachmentFilenameFromDocumentSubject(ByVal saveDocumentParameters As SaveDocumentParameters, ByVal filePath As String) As String
            Try
                Dim nameString As String = saveDocumentParameters.Data.Subject

                'Ensure a valid document subject
                nameString = GetValidDocumentSubject(nameString)

                ' Example: the subject "Minutes; week 2.draft" is cut at the dot to "Minutes; week
                ' 2", then loses its semicolon here, giving "Minutes week 2" before the length
                ' cut.
                nameString = nameString.Replace(";", "")
                nameString = nameString.Replace(":", "")


                'get the first few characters of the document subject as attachment filename
                nameString = Left(nameString, CONSTANTS.VALID_ATTACHMENT_FILENAME_LENGTH_FROM_DOCUMENT_SUBJECT).Trim

                Return nameString
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Empty or Nothing input is returned unchanged; an exception during cleanup gives the text
        ''' (No subject).
        ''' </summary>
        Friend Shared Function GetValidDocumentSubject(ByVal expression As String) As String
            'This functions tests if the subject is able to be used as an Windows Filename, if the name is not valid for use as a windows filename, this function removes the
            'offending characters at the start or end of the name. Also removes subsequent characters after a "." of an invalid filename .

            If (String.IsNullOrEmpty(expression)) Then
            Else
                Try
                    'Get Invalid characters for a filename
                    Dim InvalidChars() As Char = System.IO.Path.GetInvalidFileNameChars()

                    ' Leading invalid file-name characters, spaces and tabs are trimmed, then
                    ' every remaining tab is removed.
                    Dim TrimChar() As Char = {" ", ControlChars.Tab}
                    Dim Trimcharstring As String = New String(InvalidChars)
                    Trimcharstring &= New String(TrimChar)
                    'Replace TabCharacters
                    expression = expression.TrimStart(Trimcharstring.ToCharArray).Replace(ControlChars.Tab, "")

                    ' The cut set is the invalid file-name characters plus the dot, so the text
                    ' ends before the first of them. For example, "Report: Q1.docx" becomes
                    ' "Report" because the colon comes first, and "Budget v2.final" becomes
                    ' "Budget v2".
                    Dim TrimChar2() As Char = {"."}
                    Dim Trimcharstring2 As String = New String(InvalidChars)
                    Trimcharstring2 &= New String(TrimChar2)

                    'Terminate at first occurence of ".", for invalid characters as filenames dont end in .xxx(extensions)
                    Dim i As Int32 = expression.IndexOfAny(Trimcharstring2.ToCharArray)
                    If (i > -1) Then
                        expression = expression.Substring(0, i)
                    End If

                    Return expression

                Catch ex As Exception
                    'The subject is null or not able to be used as a filename
                    Return "(No subject)"
                End Try
            End If
            Return expression

        End Function

        ''' <summary>
        ''' Turns the saved file into the record's main attachment. Unless it was prepared earlier,
        ''' the application helper writes the physical file, which must then exist at
        ''' FilePath\FileName. The body is reset; the attachment list is replaced for a new document
        ''' or version, or its first entry is repointed for an existing document. Other save-as
        ''' modes return False, and errors are rethrown.
        ''' </summary>
        Friend Shared Function PrepareDocumentAsAttachment(ByRef uiHelper As OfficeUIHelper, ByRef officeHelper As IOfficeDocumentHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean
            Try
                If (Not saveDocumentParameters.DocumentAttachmentDataPreparedEarly) Then
                    ' makeCopy is False only for a server-saved document saved in place, that is,
                    ' a plain save or a save-as onto the existing document. An unsaved document,
                    ' or a save-as to a new document or version, gets a copy.
                    Dim makeCopy As Boolean = Not (saveDocumentParameters.Data.IsSavedToSynergy AndAlso ((saveDocumentParameters.SaveMethod <> SaveMethod.SaveAs) OrElse (saveDocumentParameters.SaveAsMode = SaveAsModes.ExistingDocument)))
                    officeHelper.SavePhysicalFile(uiHelper, saveDocumentParameters, saveDocumentParameters.FileName, saveDocumentParameters.FilePath, saveDocumentParameters.FileItemFolderPath, makeCopy)
                End If

                Dim attachmentFilename As String = Path.Combine(saveDocumentParameters.FilePath, saveDocumentParameters.FileName)
                ' The existence check runs even when the file was prepared early, so the earlier
                ' step must leave the file at this exact path.
                If (Not File.Exists(attachmentFilename)) Then
                    Throw New FileNotFoundException("File not found", attachmentFilename)
                End If

                saveDocumentParameters.Data.DocumentBody = New FileDetail
                If (saveDocumentParameters.Data.Attachments Is Nothing) Then
                    saveDocumentParameters.Data.Attachments = New List(Of FileDetail)
                End If

                Select Case saveDocumentParameters.SaveAsMode
                    Case SaveAsModes.NewDocument, SaveAsModes.NewVersion
                        ' New documents and versions carry exactly one attachment, the saved file,
                        ' recorded with its absolute directory.
                        saveDocumentParameters.Data.Attachments.Clear()
                        saveDocumentParameters.Data.Attachments.Add(New FileDetail() With {.Filename = Path.GetFileName(attachmentFilename), .FileExtension = Path.GetExtension(attachmentFilename), .FilePath = Path.GetDirectoryName(Path.GetFullPath(attachmentFilename))})
                    Case SaveAsModes.ExistingDocument
                        ' An existing document with no attachments gets none added here, and the
                        ' method still returns True.
                        If (saveDocumentParameters.Data.Attachments.Count > 0) Then
                            With saveDocumentParameters.Data.Attachments.Item(0)
                                .Filename = Path.GetFileName(attachmentFilename)
                                .FileExtension = Path.GetExtension(attachmentFilename)
                                .FilePath = Path.GetDirectoryName(Path.GetFullPath(attachmentFilename))

                                'Remove the binary data as we need to update the BLOB anyway.
                                .Data = Nothing
                            End With
                        End If

                    Case Else
                        Return False
                End Select

            Catch ex As Exception
                Throw ex
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Re-encodes an HTML file to UTF-8 in a copy in filePath, named after filename plus
        ''' Copy.html (Page.html gives PageCopy.html). An older copy is replaced, and the copy's
        ''' path is returned. Returns Nothing when htmlFile doesn't exist. Errors are rethrown as a
        ''' new Exception that carries only the message.
        ''' </summary>
        Public Shared Function GetProcessingHtmlFile(ByVal htmlFile As String, ByVal filename As String, ByVal filePath As String, ByVal documentEncoding As Encoding) As String
            Dim result As String
            Try
                If (File.Exists(htmlFile)) Then
                    Dim tmpContent As Byte() = FileUtil.ReadFileAsBytes(htmlFile)

                    Dim tmpContentUTF8 As Byte() = Encoding.Convert(documentEncoding, Encoding.UTF8, tmpContent)

                    Dim newFile As String = Path.GetFileNameWithoutExtension(filename) & "Copy.html"
                    Dim tmpFile As String = Path.Combine(filePath, newFile)

                    If (File.Exists(tmpFile)) Then
                        File.Delete(tmpFile)
                    End If
                    FileUtil.WriteByteFile(tmpFile, tmpContentUTF8)
                    result = tmpFile

                    Return result
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Turns the document into an HTML body. It converts to HTML when needed, cleans the
        ''' markup, pulls out inline and background images, rewrites their references to bare file
        ''' names, writes the cleaned HTML back to the same file, and records the file and image
        ''' details on saveDocumentParameters.Data. Errors are rethrown; otherwise it returns True.
        ''' </summary>
        Friend Shared Function PrepareDocumentAsBody(ByRef uiHelper As OfficeUIHelper, ByRef officeHelper As IOfficeDocumentHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean
            Dim htmlContent As String = Nothing
            Dim backgroundImages As Dictionary(Of String, String) = Nothing
            Dim htmlBodyImages As Dictionary(Of String, String) = Nothing
            Dim htmlFile As String = String.Empty
            Dim filename As String = String.Empty
            Try
                ' Example: FileName Page gives Page.html, produced by the application helper. A
                ' name already ending in .html, in any case, is used as it is from FilePath.
                If (Not saveDocumentParameters.FileName.ToLower.EndsWith(".html")) Then
                    filename = saveDocumentParameters.FileName & ".html"
                    htmlFile = officeHelper.ConvertToHtmlDocument(uiHelper, filename, saveDocumentParameters.FilePath, saveDocumentParameters.FileItemFolderPath)
                Else
                    htmlFile = Path.Combine(saveDocumentParameters.FilePath, saveDocumentParameters.FileName)
                End If

                ' Word HTML goes through ParseHTMLContent, which runs the native filter on the
                ' file before reading it back. Other hosts' HTML is read as UTF-8 without that
                ' cleanup.
                If uiHelper.OfficeApplicationType = OfficeApplicationType.Word Then
                    htmlContent = DocumentParser.ParseHTMLContent(htmlFile)
                Else
                    htmlContent = FileUtil.ReadFileAsString(htmlFile, Encoding.UTF8)
                End If

                'Remove <Base> element from HTML, if any.
                htmlContent = DocumentParser.RemoveBaseElementFromHTMLContent(htmlContent)

                'Remove DocView.aspx element from HTML, if any.
                htmlContent = DocumentParser.RemoveDocViewASPXPageURLReference(htmlContent, OfficeCore.Setting.DefaultWebSite(False))

                ' Image extraction takes htmlContent and FileItemFolderPath ByRef. References
                ' become bare file names in the content, and the folder may be replaced by the
                ' directory where an image was found.
                htmlBodyImages = DocumentParser.ExtractImagesFromHtmlContent(htmlContent, saveDocumentParameters.FileName, saveDocumentParameters.FilePath, saveDocumentParameters.FileItemFolderPath)
                backgroundImages = DocumentParser.ExtractBackgroundImagesFromHtmlContent(saveDocumentParameters.FilePath, htmlContent)

                'Save the html content back to the htmlFile
                If (saveDocumentParameters.SaveAsMode = SaveAsModes.ExistingDocument) Then
                    saveDocumentParameters.Data.DocumentBody.Data = Nothing
                Else
                    saveDocumentParameters.Data.DocumentBody = New FileDetail
                End If

                saveDocumentParameters.Data.DocumentBody.Filename = Path.GetFileName(htmlFile)
                saveDocumentParameters.Data.DocumentBody.FilePath = Path.GetDirectoryName(htmlFile)
                saveDocumentParameters.Data.DocumentBody.FileExtension = Path.GetExtension(htmlFile)
                Dim byteContents As Byte() = Encoding.UTF8.GetBytes(htmlContent)
                ' Image details are recorded only when writing the cleaned HTML succeeds.
                If (FileUtil.WriteByteFile(htmlFile, byteContents)) Then

                    Dim DBOutlookImage As String = Nothing

                    ' The trailing backslash makes GetDirectoryName return the folder itself: for
                    ' FileItemFolderPath C:\Temp\Page_files the value becomes C:\Temp\Page_files\,
                    ' and each image's FilePath becomes C:\Temp\Page_files.
                    DBOutlookImage &= saveDocumentParameters.FileItemFolderPath
                    If (Not DBOutlookImage.EndsWith("\")) Then
                        DBOutlookImage &= "\"
                    End If

                    If htmlBodyImages IsNot Nothing AndAlso htmlBodyImages.Count > 0 Then
                        ' Inline images replace any previous image list. Without inline images the
                        ' old list is kept, and background images are appended to it.
                        saveDocumentParameters.Data.DocumentBodyImages = New List(Of FileDetail)
                        For Each item In htmlBodyImages
                            saveDocumentParameters.Data.DocumentBodyImages.Add(New FileDetail() With {.Filename = item.Value, .FileExtension = Path.GetExtension(item.Value), .FilePath = Path.GetDirectoryName(DBOutlookImage)})
                        Next
                    End If

                    If backgroundImages IsNot Nothing AndAlso backgroundImages.Count > 0 Then
                        If (saveDocumentParameters.Data.DocumentBodyImages Is Nothing) Then
                            saveDocumentParameters.Data.DocumentBodyImages = New List(Of FileDetail)
                        End If
                        For Each backgoundImage In backgroundImages
                            saveDocumentParameters.Data.DocumentBodyImages.Add(New FileDetail() With {.Filename = backgoundImage.Value, .FileExtension = Path.GetExtension(backgoundImage.Value), .FilePath = Path.GetDirectoryName(DBOutlookImage)})
                        Next
                    End If

                End If
            Catch ex As Exception
                Throw ex
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Writes the record's fields into the item's custom properties and saves them. Empty Guids
        ''' are stored as empty text, except the record ID, which is then left alone; non-positive
        ''' opportunity and resource IDs are also stored as empty text. Mail items always get
        ''' IsMailDocument True and skip the attachment fields. An access error only shows an
        ''' information box; any other error is wrapped in OfficeApplicationException.
        ''' </summary>
        Friend Shared Sub SetDocumentCustomProperties(ByVal customProperties As ItemCustomProperties, ByVal data As DocumentData)
            Try
                With customProperties
                    ' An empty ID leaves any GUID already stored on the item untouched.
                    If Not data.ID.Equals(Guid.Empty) Then
                        .Item(DocumentCustomProperties.GUID) = data.ID.ToString
                    End If
                    .Item(DocumentCustomProperties.HID) = data.DocumentNumber
                    .Item(DocumentCustomProperties.Subject) = data.Subject
                    .Item(DocumentCustomProperties.DocumentTypeID) = data.Type
                    .Item(DocumentCustomProperties.Summary) = data.FrontPageIntroductionText
                    .Item(DocumentCustomProperties.NewsType) = data.NewsType
                    If (Not (data.ParentID.Equals(Guid.Empty))) Then
                        .Item(DocumentCustomProperties.ParentDocumentID) = data.ParentID.ToString
                    Else
                        .Item(DocumentCustomProperties.ParentDocumentID) = String.Empty
                    End If
                    .Item(DocumentCustomProperties.ParentDocumentHID) = data.ParentDocumentNumber
                    .Item(DocumentCustomProperties.ParentDocumentSubject) = data.ParentSubject
                    If (Not (data.AccountID.Equals(Guid.Empty))) Then
                        .Item(DocumentCustomProperties.AccountID) = data.AccountID.ToString
                    Else
                        .Item(DocumentCustomProperties.AccountID) = String.Empty
                    End If
                    .Item(DocumentCustomProperties.AccountCode) = data.AccountCode
                    .Item(DocumentCustomProperties.AccountDescription) = data.AccountName
                    If (Not data.AccountContactID.Equals(Guid.Empty)) Then
                        .Item(DocumentCustomProperties.AccountContactID) = data.AccountContactID.ToString
                    Else
                        .Item(DocumentCustomProperties.AccountContactID) = String.Empty
                    End If
                    .Item(DocumentCustomProperties.AccountContactDescription) = data.AccountContactFullName
                    .Item(DocumentCustomProperties.AccountContactLastName) = data.AccountContactFullName

                    If data.OpportunityID > 0 Then
                        .Item(DocumentCustomProperties.OpportunityID) = data.OpportunityID
                    Else
                        .Item(DocumentCustomProperties.OpportunityID) = String.Empty
                    End If
                    .Item(DocumentCustomProperties.OpportunityDescription) = data.OpportunityDescription

                    If data.ResourceID > 0 Then
                        .Item(DocumentCustomProperties.ResourceID) = data.ResourceID
                    Else
                        .Item(DocumentCustomProperties.ResourceID) = String.Empty
                    End If
                    .Item(DocumentCustomProperties.ResourceDescription) = data.ResourceFullName

                    .Item(DocumentCustomProperties.ProjectCode) = data.ProjectNumber
                    .Item(DocumentCustomProperties.ProjectDescription) = data.ProjectDescription
                    .Item(DocumentCustomProperties.Division) = data.Division
                    .Item(DocumentCustomProperties.DivisionDescription) = data.DivisionName
                    .Item(DocumentCustomProperties.Assortment) = data.AssortmentCode
                    .Item(DocumentCustomProperties.ItemCode) = data.ItemCode
                    .Item(DocumentCustomProperties.ItemDescription) = data.ItemName
                    .Item(DocumentCustomProperties.SerialNumber) = data.ItemSerialNumberCode
                    .Item(DocumentCustomProperties.SerialNumberDescription) = data.ItemSerialNumberName
                    If (Not (data.TransactionID.Equals(Guid.Empty))) Then
                        .Item(DocumentCustomProperties.TransactionEntryKey) = data.TransactionID.ToString
                    Else
                        .Item(DocumentCustomProperties.TransactionEntryKey) = String.Empty
                    End If
                    .Item(DocumentCustomProperties.TransactionEntryDescription) = data.TransactionDescription
                    .Item(DocumentCustomProperties.LanguageCode) = data.LanguageID
                    .Item(DocumentCustomProperties.SecurityLevel) = data.SecurityLevel
                    ' Both attachment properties are single keys, so the loop overwrites them on
                    ' each pass and the last attachment's values remain. An ID is written only for
                    ' attachments that have one, so an earlier attachment's ID can remain when the
                    ' last one has none.
                    If Not TypeOf .GetItemType Is EmailCustomProperties AndAlso data.Attachments.Count > 0 Then
                        .Item(DocumentCustomProperties.HasAttachment) = True
                        For Each attachmentDetail In data.Attachments
                            If Not attachmentDetail.ID.Equals(Guid.Empty) Then
                                .Item(DocumentCustomProperties.AttachmentID) = attachmentDetail.ID.ToString
                            End If
                            .Item(DocumentCustomProperties.AttachmentFileName) = attachmentDetail.Filename
                        Next
                    End If

                    If Not String.IsNullOrEmpty(data.VersionType) Then
                        'Save the VersionType Number that corresponds to the version type
                        'NOTE: the VersionType values should follow the values of the DocumentVersionType enumeration.
                        .Item(DocumentCustomProperties.TypeVersionType) = data.VersionType

                        'Only set the version number after the document has been linked to the system.
                        'In other words, if its version type is "New" it can't have a version number.
                        If (data.VersionType <> "N") Then
                            .Item(DocumentCustomProperties.Version) = data.Version
                        End If
                    End If

                    .Item(DocumentCustomProperties.ServerURL) = data.ServerURL

                    ' A document that isn't saved on the server has the saved-on-server property
                    ' removed rather than set to False, so the property's presence marks a saved
                    ' document.
                    If data.IsSavedToSynergy Then
                        .Item(DocumentCustomProperties.SavedToSynergy) = data.IsSavedToSynergy
                    ElseIf .Item(DocumentCustomProperties.SavedToSynergy) IsNot Nothing Then
                        .Delete(DocumentCustomProperties.SavedToSynergy)
                    End If

                    If TypeOf .GetItemType Is EmailCustomProperties Then
                        .Item(DocumentCustomProperties.IsMailDocument) = True
                    Else
                        .Item(DocumentCustomProperties.IsMailDocument) = data.IsMailDocument
                    End If

                    .Save()
                End With
            Catch ex As UnauthorizedAccessException
                ' Raised when the item can't be written. The message tells the user the mail is
                ' already saved but can't be marked, and the exception is not rethrown.
                MsgBox(OfficeCore.Term.String(36580, "The selected E-mail is already saved to Synergy Enterprise.") & " " & vbCrLf & vbCrLf & OfficeCore.Term.String(37089, "Note that in MS outlook, this E-mail will shown as unsaved, because you don’t have edit rights on this E-mail message."), MsgBoxStyle.Information, "Synergy Office Integration")
            Catch ex As Exception
                ' With the Debug setting on, only the message text is kept; otherwise the original
                ' exception is attached as the inner exception.
                If OfficeCore.Setting.Debug(False) Then
                    Throw New OfficeApplicationException("Fail to set document custom properties." & ControlChars.CrLf & "Exception: " & ex.Message)
                Else
                    Throw New OfficeApplicationException("Fail to set document custom properties.", ex)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Looks up CRM accounts and contacts for a recipient's e-mail address through the site's
        ''' CRMSearch page. It returns their codes and contact IDs, one pair for each distinct
        ''' account code. Nothing, "EX"-type and address-less recipients give an empty
        ''' AccountInformation without a request, and an empty default website throws.
        ''' </summary>
        Friend Shared Function GetContactAccount(EmailRecipient As Microsoft.Office.Interop.Outlook.Recipient) As AccountInformation

            Dim defaultWebsite As String = OfficeCore.Setting.DefaultWebSite(False)
            Dim xCRMXML As New XmlDocument
            Dim result As New AccountInformation
            Dim nodeCRMList As XmlNodeList

            If EmailRecipient Is Nothing Then
                Return result
            End If

            If EmailRecipient.AddressEntry.Type = "EX" Then
                Return result
            End If

            If (EmailRecipient.Address Is Nothing) OrElse (EmailRecipient.Address = String.Empty) OrElse (EmailRecipient.Address.Length = 0) Then
                Return result
            End If

            If Len(OfficeCore.Setting.DefaultWebSite(False)) = 0 Then
                Throw New ApplicationException("The Website is not valid, please correct in Settings")
            End If

            If (defaultWebsite.EndsWith("/")) Then
                defaultWebsite = defaultWebsite.TrimEnd("/")
            End If

            ' The query maps column 3 to the account code and column 4 to the contact Guid, which
            ' is why Col3 and Col4 are read below. The address is appended as it is.
            defaultWebsite &= "/docs/CRMSearch.aspx?SCAction=1&XML_PageSize=1&XMLOutput=1&XML_MaxCols=4&XML_Col3=colAccountCode&XML_Col4=colContactGuid&Contact_Main=0&Contact_Email=" & EmailRecipient.Address
            xCRMXML = WebUtil.RetrieveXml(defaultWebsite)

            nodeCRMList = xCRMXML.SelectNodes("/*/Rows/Row")
            Dim accountCodes As String
            Dim contactIds As String
            Dim accountCode As String
            Dim contactId As String

            accountCodes = ""
            contactIds = ""

            For n As Integer = 0 To nodeCRMList.Count - 1
                ' Codes are wrapped in tildes before the containment test, so ~A1~ is not found
                ' inside ~A10~. A contact ID is appended only together with a new account code,
                ' which keeps both lists in the same order and length.
                accountCode = "~" & nodeCRMList.Item(n).SelectSingleNode("Col3").InnerText & "~"
                contactId = "~" & nodeCRMList.Item(n).SelectSingleNode("Col4").InnerText & "~"
                If InStr(1, accountCodes, accountCode) = 0 Then
                    accountCodes &= accountCode
                    contactIds &= contactId
                End If
            Next

            ' Worked example: codes "A1" and "A2" give accountCodes "~A1~~A2~". "~~" becomes "*" and the
            ' outer "~" are dropped, so "A1*A2" splits into {"A1","A2"}. With no rows accountCodes is empty,
            ' and Split returns one empty string, not an empty array.
            accountCodes = Replace(accountCodes, "~~", "*")
            accountCodes = Replace(accountCodes, "~", "")
            If accountCodes IsNot Nothing Then
                result.AccountIDs = Split(accountCodes, "*")
            End If

            ' Contact IDs go through the same tilde-to-star conversion, so ContactIDs(i) belongs
            ' to AccountIDs(i).
            contactIds = Replace(contactIds, "~~", "*")
            contactIds = Replace(contactIds, "~", "")
            If contactIds IsNot Nothing Then
                result.ContactIDs = Split(contactIds, "*")
            End If

            Return result

        End Function

        ''' <summary>
        ''' Returns the first CRM row for the recipient's address as an array. Index 0 is unused, 1
        ''' holds column 3 (account code), 2 and 3 hold columns 1 and 2, and 4 holds column 4
        ''' (contact Guid). Without an address or website, or for an "EX" recipient, the result is a
        ''' one-element array holding Nothing, so callers must check the length before reading index
        ''' 1.
        ''' </summary>
        Friend Shared Function GetContactAccountName(EmailRecipient As Microsoft.Office.Interop.Outlook.Recipient) As String()
            Dim defaultWebSite As String = OfficeCore.Setting.DefaultWebSite(False)
            Dim xCRMXML As New XmlDocument
            Dim reValue(0) As String
            Dim nodeCRMList As XmlNodeList

            ' Or evaluates all three tests, so EmailRecipient.AddressEntry is read even when the
            ' address is empty.
            If String.IsNullOrEmpty(EmailRecipient.Address) Or String.IsNullOrEmpty(defaultWebSite) Or EmailRecipient.AddressEntry.Type = "EX" Then
                Return reValue
            End If

            If (defaultWebSite.EndsWith("/")) Then
                defaultWebSite = defaultWebSite.TrimEnd("/")
            End If

            ' Uses the same column mapping as GetContactAccount: column 3 is the account code and
            ' column 4 the contact Guid.
            defaultWebSite &= "/docs/CRMSearch.aspx?ScAction=1&XML_PageSize=1&XMLOutput=1&XML_MaxCols=4&XML_Col3=colAccountCode&XML_Col4=colContactGuid&Contact_Main=0&Contact_Email=" & EmailRecipient.Address
            xCRMXML = WebUtil.RetrieveXml(defaultWebSite)

            nodeCRMList = xCRMXML.SelectNodes("/*/Rows/Row")

            If nodeCRMList.Count > 0 Then
                ' ReDim without Preserve gives a fresh five-element array, indexes 0 to 4.
                ReDim reValue(4)
                reValue(1) = nodeCRMList.Item(0).SelectSingleNode("Col3").InnerText
                reValue(2) = nodeCRMList.Item(0).SelectSingleNode("Col1").InnerText
                reValue(3) = nodeCRMList.Item(0).SelectSingleNode("Col2").InnerText
                reValue(4) = nodeCRMList.Item(0).SelectSingleNode("Col4").InnerText
            End If
            Return reValue
        End Function

        ''' <summary>
        ''' Copies the first account code and the first contact ID from a lookup into data; the
        ''' contact ID must be Guid text, or a FormatException is thrown. The e-mail is set whenever
        ''' the contact list is non-empty, even if its first entry is blank. A lookup with no rows
        ''' yields lists holding one empty string, which sets AccountCode to empty text and sets the
        ''' e-mail, but leaves AccountContactID unchanged.
        ''' </summary>
        Friend Shared Sub SetAccountContactInformation(ByRef data As DocumentData, ByVal accountInfo As AccountInformation, ByVal contactEmail As String)
            If (data Is Nothing) Then
                Throw New ArgumentNullException("data")
            End If

            If (accountInfo.AccountIDs IsNot Nothing) Then
                If (accountInfo.AccountIDs.Length > 0) Then
                    data.AccountCode = accountInfo.AccountIDs(0)
                End If
            End If
            If (accountInfo.ContactIDs IsNot Nothing) Then
                If (accountInfo.ContactIDs.Length > 0) Then
                    If Not String.IsNullOrEmpty(accountInfo.ContactIDs(0)) Then
                        data.AccountContactID = New Guid(accountInfo.ContactIDs(0))
                    End If
                    data.AccountContactEmail = contactEmail
                End If
            End If
        End Sub

        ''' <summary>
        ''' Lets the user pick a server document to open. When attachmentID is given, the dialog is
        ''' skipped and that attachment on DomainURL is targeted directly. With a positive docID the
        ''' dialog opens on that document with the Word settings, whatever the host; otherwise the
        ''' host decides, and hosts other than Word, Excel and PowerPoint throw. Returns True when
        ''' the dialog is confirmed, even if no document was chosen, and False when it is cancelled.
        ''' </summary>
        Friend Shared Function ShowOpenDocumentForm(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData, Optional docID As Integer = -1, Optional DomainURL As String = Nothing, Optional docGUID As String = Nothing, Optional attachmentID As String = Nothing) As Boolean
            If String.IsNullOrEmpty(attachmentID) Then

                Dim openDocumentDialog As OpenDocument
                If docID > 0 Then
                    openDocumentDialog = New OpenDocument(StandardBrowser.DocumentAttachmentCountForWord, "MSWORD", docID, DomainURL, docGUID)
                Else
                    Select Case uiHelper.OfficeApplicationType
                        Case OfficeApplicationType.Word
                            openDocumentDialog = New OpenDocument(StandardBrowser.DocumentAttachmentCountForWord, "MSWORD", -1, Nothing, Nothing)
                        Case OfficeApplicationType.Excel
                            openDocumentDialog = New OpenDocument(StandardBrowser.DocumentAttachmentCountForExcel, "MSEXCEL", -1, Nothing, Nothing)
                        Case OfficeApplicationType.PowerPoint
                            openDocumentDialog = New OpenDocument(StandardBrowser.DocumentAttachmentCountForPPoint, "MSPOWERPOINT", -1, Nothing, Nothing)
                        Case Else
                            Throw New ArgumentOutOfRangeException("uiHelper", "Function only caters to MSWORD, MSEXCEL and MSPOWERPOINT")
                    End Select
                End If

                If (OfficeUIHelper.ShowFormDialog(openDocumentDialog, uiHelper.GetMainWindow) = DialogResult.OK) Then

                    If Not openDocumentDialog.DocumentId.Equals(Guid.Empty) Then

                        If docID > 0 Then
                            'Supporting weblink for specific domain url
                            data.ServerURL = DomainURL
                        Else
                            data.ServerURL = openDocumentDialog.WebSitesComboBox.Text
                        End If
                        ' Only the server URL, number and version are set here, plus the
                        ' attachment ID when one was picked.
                        data.DocumentNumber = openDocumentDialog.DocumentNumber
                        data.Version = openDocumentDialog.DocumentVersion

                        'Prepare attachment information
                        If Not openDocumentDialog.DocumentAttachmentId.Equals(Guid.Empty) Then
                            ' data.Attachments must already exist. The entry carries only an ID,
                            ' and OpenDocument drops attachment entries without Data, so this
                            ' entry must be filled from the server before it reaches that method.
                            data.Attachments.Add(New FileDetail() With {.ID = openDocumentDialog.DocumentAttachmentId})
                        End If
                    End If

                    If openDocumentDialog IsNot Nothing Then
                        openDocumentDialog.Close()
                    End If

                    Return True
                End If

                If openDocumentDialog IsNot Nothing Then
                    openDocumentDialog.Close()
                End If

                Return False
            Else
                data.ServerURL = DomainURL
                ' attachmentID must be Guid text, or New Guid throws FormatException;
                ' data.Attachments must already exist.
                data.Attachments.Add(New FileDetail() With {.ID = New Guid(attachmentID)})
                Return True
            End If

        End Function

        ''' <summary>
        ''' Writes the document's content to the temporary folder and opens it in the host:
        ''' attachment data when there are attachments, otherwise the HTML body as Page plus the
        ''' body's extension. For non-mail documents it then performs or offers a check-out, or
        ''' warns about another user's check-out. It records in the UI helper whether it checked
        ''' out. Nothing data or a failed open gives False.
        ''' </summary>
        Friend Shared Function OpenDocument(ByRef documentData As DocumentData, ByRef uiHelper As OfficeUIHelper, ByRef officeHelper As IOfficeDocumentHelper) As Boolean
            If documentData IsNot Nothing Then
                Dim checkedOutHere As Boolean
                Dim tempSavedPath As String = OfficeCore.GetDocumentTemporarySavePath("")
                Dim tempSavedFile As String = Nothing

                If documentData.Attachments IsNot Nothing AndAlso documentData.Attachments.Count > 0 Then

                    'Get the attachments from the BLOB and save them to the temp location
                    For ctr As Integer = documentData.Attachments.Count - 1 To 0 Step -1
                        Dim tmpAttachment As FileDetail = documentData.Attachments(ctr)

                        If Not tmpAttachment.ID.Equals(Guid.Empty) AndAlso tmpAttachment.Data IsNot Nothing AndAlso tmpAttachment.Data.Length > 0 Then
                            Dim attachmentName As String = Path.GetFileName(tmpAttachment.Filename)
                            ' A stored name without an extension gets FileExtension appended, so
                            ' report with .pdf becomes report.pdf. GetFileName strips any
                            ' directory part either way.
                            If Not Path.HasExtension(attachmentName) Then
                                attachmentName = Path.GetFileName(attachmentName & tmpAttachment.FileExtension)
                            End If
                            ' tempSavedFile keeps the last file written, which after the backward
                            ' walk is the lowest-index attachment still kept; that file is opened
                            ' below. Example: with [a with data, b without], b is removed and a is
                            ' written and opened.
                            tempSavedFile = String.Concat(tempSavedPath, attachmentName)

                            If (File.Exists(tempSavedFile)) Then
                                File.Delete(tempSavedFile)
                            End If
                            FileUtil.CreateFile(tempSavedFile, tmpAttachment.Data)
                        Else
                            documentData.Attachments.RemoveAt(ctr)
                        End If
                    Next
                Else
                    'Show the document body in the server.
                    tempSavedFile = String.Concat(tempSavedPath, Path.GetFileName(String.Concat("Page", documentData.DocumentBody.FileExtension)))
                    ' The body is always written as Page plus the stored extension, so a leftover
                    ' file with that name is deleted first.
                    If (File.Exists(tempSavedFile)) Then
                        File.Delete(tempSavedFile)
                    End If

                    'Get the file data from the BLOB
                    Dim fileString As String = Nothing

                    ' The body is treated as HTML. It gets a BASE element pointing at the default
                    ' website's docs folder, an html wrapper if it has none, and a pass through
                    ' ParseHTMLContent, which works on the file, hence the writes between the
                    ' steps.
                    If documentData.DocumentBody.Data IsNot Nothing Then
                        FileUtil.CreateFile(tempSavedFile, documentData.DocumentBody.Data)

                        fileString = FileUtil.ReadFileAsString(tempSavedFile, Encoding.UTF8)
                        fileString = DocumentParser.AddBaseElementToHTMLContent(fileString, Nothing)
                        ' The check is a case-insensitive search for the calvetro text "<html>";
                        ' content without it is wrapped in <html>...</html>.
                        If InStr(1, fileString, "<html>", CompareMethod.Text) <= 0 Then
                            fileString = fileString.Insert(0, "<html>")
                            fileString = fileString.Insert(fileString.Length, "</html>")
                        End If
                        Dim byteContents As Byte() = Encoding.UTF8.GetBytes(fileString)
                        FileUtil.WriteByteFile(tempSavedFile, byteContents)

                        fileString = DocumentParser.ParseHTMLContent(tempSavedFile)
                        byteContents = Encoding.UTF8.GetBytes(fileString)
                        FileUtil.WriteByteFile(tempSavedFile, byteContents)
                    Else
                        ' Without body data, an empty HTML page is written so the host still has a
                        ' file to open.
                        fileString = "<html><body></body></html>"
                        Dim byteContents As Byte() = Encoding.UTF8.GetBytes(fileString)
                        FileUtil.WriteByteFile(tempSavedFile, byteContents)
                    End If
                End If

                ' checkedOutHere stays False for mail documents, when the user declines, and when
                ' the document can't be checked out.
                checkedOutHere = False
                If Not String.IsNullOrEmpty(tempSavedFile) Then
                    If Not documentData.IsMailDocument Then
                        If documentData.AllowToCheckOut Then
                            ' AutoCheckOut checks out without asking; otherwise the user is asked,
                            ' and only Yes checks out.
                            If documentData.AutoCheckOut Then
                                DocumentBusinessLayer.CheckOutDocument(documentData)
                                UpdateCheckInCheckOutStatus(documentData)
                                checkedOutHere = True
                            Else
                                If OfficeUIHelper.ShowMessage(OfficeCore.Term.String(35770, "Check out document?"), OfficeUIHelper.MessageType.Question, False) = DialogResult.Yes Then
                                    DocumentBusinessLayer.CheckOutDocument(documentData)
                                    UpdateCheckInCheckOutStatus(documentData)
                                    checkedOutHere = True
                                End If
                            End If
                        Else
                            ' Both warnings fire only for a dated check-out by someone other than
                            ' the current user. The first covers users who are allowed to check
                            ' in, the second everyone else.
                            If ((documentData.AllowToCheckIn) AndAlso (documentData.CheckedOutBy > 0)) Then
                                'If document is checked out by another user and not by a specific date
                                If ((Not documentData.CheckedOut.Equals(Date.MinValue)) AndAlso _
                                    (documentData.CheckedOutBy <> OfficeCore.Resource.ResourceID)) Then
                                    Dim checkOutMessage As String = OfficeCore.Term.String(36593, "This document has been checked out since")
                                    OfficeUIHelper.ShowMessage(BuildCheckOutMessage(checkOutMessage, documentData), OfficeUIHelper.MessageType.Information, False)
                                End If
                            End If
                            If ((Not documentData.AllowToCheckIn) AndAlso (documentData.CheckedOutBy > 0)) Then
                                'If document is checked out by another user and not by a specific date
                                If ((Not documentData.CheckedOut.Equals(Date.MinValue)) AndAlso _
                                    (documentData.CheckedOutBy <> OfficeCore.Resource.ResourceID)) Then
                                    OfficeUIHelper.ShowMessage(BuildCheckOutMessageOpenDocument(documentData), OfficeUIHelper.MessageType.Information, False)
                                End If
                            End If
                        End If
                    End If

                    ' The flag is stored only when the host opens the file; otherwise the method
                    ' returns False.
                    If officeHelper.OpenPhysicalFile(uiHelper, tempSavedFile) Then
                        uiHelper.Item(DocumentHelper.CheckedOutFromOA) = checkedOutHere
                        Return True
                    End If
                Else
                    ' Reached when every attachment was dropped for a missing ID or missing data,
                    ' leaving no file to open.
                    Throw New Exception("File creation failed.")
                End If
            End If

            Return False
        End Function

        ''' <summary>
        ''' Prefix for the warning shown when a document is opened; the three-argument
        ''' BuildCheckOutMessage adds the date and holder.
        ''' </summary>
        Private Shared Function BuildCheckOutMessageOpenDocument(ByVal data As DocumentData) As String
            Dim msg As String = OfficeCore.Term.String(35789, "This document cannot be checked out at this moment. It is checked out since")
            Return BuildCheckOutMessage(msg, data)
        End Function
        ''' <summary>
        ''' Prefix for the save-time refusal that CheckOutDocument shows to non-administrators.
        ''' </summary>
        Private Shared Function BuildCheckOutMessage(ByVal data As DocumentData) As String
            Dim msg As String = OfficeCore.Term.String(36424, "You are not able to save this document. It has been checked out since")
            Return BuildCheckOutMessage(msg, data)
        End Function
        ''' <summary>
        ''' Builds the message as: message, space, check-out date in the DateFormat setting
        ''' (dd-MM-yyyy when that is empty), space, the translated By, colon, space and
        ''' CheckedOutByName. No closing period is added; callers append their own text.
        ''' </summary>
        Private Shared Function BuildCheckOutMessage(ByVal message As String, ByVal data As DocumentData) As String
            Dim strBuilder As New StringBuilder
            With strBuilder
                .Append(message)
                .Append(" ")
                If Not String.IsNullOrEmpty(OfficeCore.Setting.DateFormat) Then
                    .Append(data.CheckedOut.ToString(OfficeCore.Setting.DateFormat))
                Else
                    .Append(data.CheckedOut.ToString("dd-MM-yyyy"))
                End If
                .Append(" ")
                .Append(OfficeCore.Term.String(52, "By"))
                .Append(": ")
                .Append(data.CheckedOutByName)
            End With
            Return strBuilder.ToString
        End Function

        ''' <summary>
        ''' Scans a document XML for Document elements whose CICOType is 1, and shows an error
        ''' message when one is held by someone other than the current user. Nothing outside the
        ''' method changes; its only output is the message. A Nothing XML shows its own error and
        ''' returns.
        ''' </summary>
        Public Shared Sub UpdateDocumentCheckInCheckOutStatus(Xml As XmlDocument)

            If Xml Is Nothing Then
                OfficeUIHelper.ShowMessage("Unable to update document check in check out status when xml data is empty", OfficeUIHelper.MessageType.Error, True)
                Exit Sub
            End If

            Try
                Dim checkedOutBy As String = ""
                Dim checkedOut As String = ""
                Dim cicoAllowed As Boolean = False
                Dim allowedToCheckIn As Boolean = False
                Dim nodeList As XmlNodeList
                nodeList = Xml.SelectNodes("/*/Documents/Document")

                If Not nodeList Is Nothing AndAlso nodeList.Count > 0 Then
                    Dim errMsgBuilder As New Text.StringBuilder
                    For Each node As XmlNode In nodeList
                        Dim isCheckInType As Boolean
                        Dim allowedToCheckOutByMe As Boolean
                        Dim childNode As XmlNode = node.SelectSingleNode("CICOType")
                        If Not childNode Is Nothing Then
                            ' CDbl parses the numeric text; a non-numeric value throws and ends in
                            ' the error message below.
                            isCheckInType = (CDbl(childNode.InnerText) = 1)
                            If isCheckInType Then 'for checkin
                                childNode = node.SelectSingleNode("CheckedOutByMe")
                                If Not childNode Is Nothing Then
                                    allowedToCheckOutByMe = (CDbl(childNode.InnerText) = 1)
                                End If
                                ' A CheckedOutByMe value of 1 lets this document pass; any other
                                ' value leads to the holder check.
                                If allowedToCheckOutByMe Then 'true if allowed to check out by myself
                                    allowedToCheckIn = True
                                Else 'false if not allowed to check out by myself
                                    ' Only when a CheckedOutBy node exists is the document treated
                                    ' as held by someone else. The message gets Not allowed!, the
                                    ' date and the holder, and is thrown so the catch shows it.
                                    ' Only the first such document is reported, because the throw
                                    ' ends the loop.
                                    childNode = node.SelectSingleNode("CheckedOutBy")
                                    If Not childNode Is Nothing Then
                                        checkedOutBy = childNode.InnerText
                                        childNode = node.SelectSingleNode("CheckedOut")
                                        If Not childNode Is Nothing Then
                                            checkedOut = childNode.InnerText
                                        End If
                                        errMsgBuilder.Append(OfficeCore.Term.String(161, "Not allowed") & "!")
                                        errMsgBuilder.Append(ControlChars.NewLine)
                                        errMsgBuilder.Append(OfficeCore.Term.String(315, "Checked out") & ": " & checkedOut)
                                        errMsgBuilder.Append(OfficeCore.Term.String(52, "By") & ": " & checkedOutBy)
                                        Throw New Exception(errMsgBuilder.ToString)
                                    Else
                                        cicoAllowed = True
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                OfficeUIHelper.ShowMessage("Unable to update document check in and check out status: " + ex.Message, OfficeUIHelper.MessageType.Error, True)
            End Try
        End Sub

        ''' <summary>
        ''' Carries everything one save needs: mode, allowed options, UI visibility switches, temp
        ''' file locations, callback and the record. Being a Structure, it is copied on assignment
        ''' and on ByVal passing. The copies still share the Data object and any attachment list
        ''' that existed when they were made, so changes to those show in every copy.
        ''' </summary>
        Public Structure SaveDocumentParameters
            ''' <summary>
            ''' The Type and delegate fields are marked XmlIgnore, so XML serialization of the
            ''' structure skips them.
            ''' </summary>
            <Xml.Serialization.XmlIgnore()>
            Public UIHelperType As Type
            Public SaveMethod As SaveMethod
            Public SaveAsMode As SaveAsModes
            Public SaveAsDocumentBody As Boolean
            Public AllowSaveAsNewDocument As Boolean
            Public AllowSaveAsExistingDocument As Boolean
            Public AllowSaveAsNewVersion As Boolean
            Public AllowSaveAsBody As Boolean
            Public AllowSaveAsAttachment As Boolean
            Public FollowUp As Boolean
            Public SaveImmediately As Boolean
            Public ExcludeAttachments As Boolean
            Public AutomaticallyMapAccounts As Boolean
            Public DocumentBodyDataPreparedEarly As Boolean
            ''' <summary>
            ''' PrepareDocumentAsAttachment reads this flag and, when it is set, skips writing the
            ''' physical file itself.
            ''' </summary>
            Public DocumentAttachmentDataPreparedEarly As Boolean
            Public DocumentDataPreparedBySaveDocumentCopiesLogic As Boolean
            ''' <summary>
            ''' PrepareDocumentAsAttachment expects the saved file at FilePath\FileName, and
            ''' PrepareDocumentAsBody records images with FileItemFolderPath as their folder.
            ''' </summary>
            Public FilePath As String
            Public FileName As String
            Public FileItemFolderPath As String

            Private _attachments As List(Of FileDetail)
            ''' <summary>
            ''' The list is created on first read, so Attachments never returns Nothing. On a copied
            ''' structure the list is shared only if it existed before the copy was made; otherwise
            ''' each copy creates its own.
            ''' </summary>
            Public Property Attachments As List(Of FileDetail)
                Get
                    If (_attachments Is Nothing) Then
                        _attachments = New List(Of FileDetail)
                    End If

                    Return _attachments
                End Get
                Set(ByVal value As List(Of FileDetail))
                    _attachments = value
                End Set
            End Property
            Public ShowDocumentSaveAsModeControl As Boolean
            Public ShowSaveAsBodyOrAttachmentControl As Boolean
            Public ShowMainDocumentControl As Boolean
            Public ShowAccountControl As Boolean
            Public ShowResourceControl As Boolean
            Public ShowPublishAsControl As Boolean
            Public ShowFollowUpControl As Boolean
            Public ShowSaveAsDraftButton As Boolean
            Public ShowAutomaticallyMapAccountControl As Boolean
            Public ShowKnownRecipientsLinkLabel As Boolean
            Public DoNotClearAccountControl As Boolean
            Public DoNotClearResourceControl As Boolean
            <Xml.Serialization.XmlIgnore()>
            Public SaveDocumentCallback As SaveDocumentDelegate
            Public Data As DocumentData

            ''' <summary>
            ''' Copies every field into a new structure. Only Data is replaced by its own Clone, so
            ''' edits to the clone's record stay separate, while the Attachments list and the
            ''' callback are shared with the original. Reading Attachments here also creates the
            ''' original's list if it had none, and Data must not be Nothing.
            ''' </summary>
            Public Function Clone() As SaveDocumentParameters
                'copy only essential parameters
                Dim parameters As New SaveDocumentParameters
                parameters.UIHelperType = UIHelperType
                parameters.SaveMethod = SaveMethod
                parameters.SaveAsMode = SaveAsMode
                parameters.SaveAsDocumentBody = Me.SaveAsDocumentBody
                parameters.AllowSaveAsNewDocument = AllowSaveAsNewDocument
                parameters.AllowSaveAsExistingDocument = AllowSaveAsExistingDocument
                parameters.AllowSaveAsNewVersion = AllowSaveAsNewVersion
                parameters.AllowSaveAsBody = AllowSaveAsBody
                parameters.AllowSaveAsAttachment = AllowSaveAsAttachment
                parameters.FollowUp = FollowUp
                parameters.SaveImmediately = SaveImmediately
                parameters.ExcludeAttachments = ExcludeAttachments
                parameters.DocumentBodyDataPreparedEarly = DocumentBodyDataPreparedEarly
                parameters.DocumentAttachmentDataPreparedEarly = DocumentAttachmentDataPreparedEarly
                parameters.DocumentDataPreparedBySaveDocumentCopiesLogic = DocumentDataPreparedBySaveDocumentCopiesLogic
                parameters.FilePath = FilePath
                parameters.FileName = FileName
                parameters.FileItemFolderPath = FileItemFolderPath
                parameters.Attachments = Attachments
                parameters.ShowDocumentSaveAsModeControl = ShowDocumentSaveAsModeControl
                parameters.ShowSaveAsBodyOrAttachmentControl = ShowSaveAsBodyOrAttachmentControl
                parameters.ShowMainDocumentControl = ShowMainDocumentControl
                parameters.ShowAccountControl = ShowAccountControl
                parameters.ShowResourceControl = ShowResourceControl
                parameters.ShowPublishAsControl = ShowPublishAsControl
                parameters.ShowFollowUpControl = ShowFollowUpControl
                parameters.ShowSaveAsDraftButton = ShowSaveAsDraftButton
                parameters.ShowKnownRecipientsLinkLabel = ShowKnownRecipientsLinkLabel
                parameters.DoNotClearAccountControl = DoNotClearAccountControl
                parameters.DoNotClearResourceControl = DoNotClearResourceControl
                parameters.SaveDocumentCallback = SaveDocumentCallback
                parameters.ShowAutomaticallyMapAccountControl = ShowAutomaticallyMapAccountControl
                parameters.AutomaticallyMapAccounts = AutomaticallyMapAccounts

                parameters.Data = CType(Me.Data.Clone(), DocumentData)
                Return parameters
            End Function
        End Structure

        ''' <summary>
        ''' Signature for the callback stored in SaveDocumentParameters. The parameters arrive ByVal
        ''' as a structure copy, but their Data still refers to the caller's record.
        ''' </summary>
        Public Delegate Function SaveDocumentDelegate(ByRef uiHelper As OfficeUIHelper, ByRef officeHelper As IOfficeDocumentHelper, ByVal saveDocumentParameters As SaveDocumentParameters) As Boolean
        ''' <summary>
        ''' Signature for a step that works on data for a save; data is ByRef, so the step may
        ''' replace the record.
        ''' </summary>
        Public Delegate Function PrepareDocumentContactPersonDataDelegate(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean

        ''' <summary>
        ''' String and file routines for the HTML used as document bodies: filtering host-generated
        ''' markup, adding and removing the BASE element, stripping tag pairs, and collecting image
        ''' references while rewriting them to bare file names.
        ''' </summary>
        Public Class DocumentParser
            ''' <summary>
            ''' Native entry point taking the HTML file path and an option string, both ByRef.
            ''' ParseHTMLContent treats a return of 1 as success and reads the file after the call.
            ''' </summary>
            Friend Declare Function MSPeelerMain Lib "msfilter.dll" (ByRef sHTMLFile As String, ByRef sCmdOptions As String) As Integer

            ''' <summary>
            ''' Runs the native filter on the file, reads it back as UTF-8 and strips markup. META
            ''' tags are always removed. Unless the filter returned 1, the html attributes, link
            ''' tags, conditional comments, Office paragraph markers and VML wrappers go too. A
            ''' failing native call counts as not 1, so the managed cleanup takes over. Errors are
            ''' wrapped in a new Exception.
            ''' </summary>
            Public Shared Function ParseHTMLContent(htmlFilePath As String) As String
                Try
                    Dim CmdOptions As String = "-tlfbmr"
                    Dim result As Integer = 0
                    Try
                        result = MSPeelerMain(htmlFilePath, CmdOptions)
                    Catch ex As Exception
                        Dim exMessage As String = ex.Message
                        result = 0
                    End Try

                    Dim content As String = FileUtil.ReadFileAsString(htmlFilePath, Encoding.UTF8)

                    If (Not String.IsNullOrEmpty(content)) Then
                        content = RemoveHTMLTagContent(1, "<META", ">", content, "")
                        If result <> 1 Then
                            ' Replaces the whole opening html tag, attributes included, with a
                            ' bare <html>. The search resumes after the inserted text, so the new
                            ' tag isn't matched again.
                            content = RemoveHTMLTagContent(1, "<html", ">", content, "<html>")
                            content = RemoveHTMLTagContent(1, "<link", ">", content, "")
                            ' Removes everything from each <!--[ up to the next -->, both markers
                            ' included.
                            content = RemoveHTMLTagContent(1, "<!--[", "-->", content, "")
                            content = RemoveHTMLTagContent(1, "<![if !supportEmptyParas]>", "<![endif]>", content, "")
                            ' Each <o:p>...</o:p> pair, content included, becomes a single &nbsp;.
                            content = RemoveHTMLTagContent(1, "<o:p>", "</o:p>", content, "&nbsp;")
                            ' Keeps the content between the non-VML markers and drops only the
                            ' markers.
                            content = RemoveHTMLTag(1, "<![if !vml]>", "<![endif]>", content)

                            'Don't remove custom tags names starting with v: and end with :v>. (Like <v:shapetype id="_x0000_om_MSO" and </v:shapetype>)
                            'This is to avoid the loss of content (like images) in the document.
                            content = System.Text.RegularExpressions.Regex.Replace(content, "(\<[vV]:[^\>]+\>)|(\</[vV]:[^\>]+\>)", "")

                            'Don't remove custom tag names starting with o:lock and end with >. (Like  (<o:lock, </o:lock>)
                            'This is to avoid the loss of content (very probably check box state values in the content)
                            content = System.Text.RegularExpressions.Regex.Replace(content, "(\<o:lock[^\>]+\>)|(\</o:lock>)", "")
                        End If
                        ' At this point the v: and o:lock tags are gone, but whatever they
                        ' enclosed remains in the content.
                        Return content
                    Else
                        Return htmlFilePath
                    End If
                Catch ex As Exception
                    Throw New Exception("Fail to parse HTML Content.", ex)
                End Try
            End Function

            ''' <summary>
            ''' Inserts &lt;BASE HREF="..." /&gt; right after the opening head tag, or at the very
            ''' start when there is no head tag, after removing an earlier BASE. The base defaults
            ''' to the website setting and is forced to contain /docs/ and end with /: site becomes
            ''' site/docs/, and site/docs/x becomes site/docs/x/.
            ''' </summary>
            Public Shared Function AddBaseElementToHTMLContent(htmlContent As String, Optional baseURL As String = Nothing) As String
                Dim intPosition As Integer
                Dim intEndPosition As Integer

                Try
                    'Try and use default website, if user not pass baseURL parameter in.
                    If (String.IsNullOrEmpty(baseURL)) Then
                        baseURL = OfficeCore.Setting.DefaultWebSite(False)
                    End If

                    If (Not baseURL.ToLower.Contains("/docs/")) Then
                        baseURL &= "/docs/"
                    End If

                    'If Base URL does not end with "/", then add "/" at the end of the URL.
                    If (Not baseURL.EndsWith("/")) Then
                        baseURL &= "/"
                    End If

                    'Find the position for the insert.
                    intPosition = InStr(1, htmlContent, "<head", CompareMethod.Text)

                    ' InStr is 1-based and case-insensitive here, so <HEAD> and <head> both match.
                    ' The end position found next is the index of the tag's closing >, and Left up
                    ' to it keeps that >.
                    If intPosition > 0 Then
                        'Find the end of the <HEAD> start tag
                        intEndPosition = InStr(intPosition + 5, htmlContent, ">", CompareMethod.Text)

                        'Delete the old <BASE> reference if there are any left
                        RemoveBaseElementFromHTMLContent(htmlContent)

                        htmlContent = Left(htmlContent, intEndPosition) _
                            & "<BASE HREF=" _
                            & """" & baseURL & """" _
                            & " />" _
                            & Mid(htmlContent, intEndPosition + 1)
                    Else
                        'Place <BASE> reference at the beginning of the output
                        RemoveBaseElementFromHTMLContent(htmlContent)

                        htmlContent = "<BASE HREF=" & """" & baseURL & """" & " />" & htmlContent
                    End If
                Catch ex As Exception
                    Throw New Exception("Fail to add BASE element to HTML.", ex)
                End Try

                Return htmlContent
            End Function

            ''' <summary>
            ''' Deletes the first &lt;BASE HREF= ... &gt; tag, matched without regard to case, and
            ''' returns the result. Because htmlContent is ByRef, the caller's string changes too.
            ''' Only one tag is removed per call, so a&lt;BASE HREF="x"&gt;b becomes ab.
            ''' </summary>
            Public Shared Function RemoveBaseElementFromHTMLContent(ByRef htmlContent As String) As String
                Try
                    Dim intPosition As Integer
                    Dim intEndPosition As Integer

                    'Find the old <BASE>
                    intPosition = InStr(1, htmlContent, "<BASE HREF=", CompareMethod.Text)

                    If intPosition > 0 Then
                        'Find the end of the old <BASE> tag
                        intEndPosition = InStr(intPosition, htmlContent, ">", CompareMethod.Text)

                        'Delete the old <BASE> tag and all from start and end
                        htmlContent = Left(htmlContent, intPosition - 1) _
                        & Mid(htmlContent, intEndPosition + 1)
                    End If

                Catch ex As Exception
                    Throw New Exception("Fail to remove BASE element from HTML.", ex)
                End Try

                Return htmlContent
            End Function

            ''' <summary>
            ''' Replaces each span from searchStartTag to the next searchEndTag, both included, with
            ''' replaceString, matching without regard to case. Example: a&lt;o:p&gt;x&lt;/o:p&gt;b
            ''' with &amp;nbsp; becomes a&amp;nbsp;b. Exceptions are rethrown.
            ''' </summary>
            Public Shared Function RemoveHTMLTagContent(searchStartFromPosition As Integer, searchStartTag As String, searchEndTag As String, htmlContent As String, replaceString As String) As String
                Dim startTagPos As Integer

                Try
                    ' Searching resumes just after each inserted replacement, so a replacement
                    ' that itself contains the start tag, as <html> does for <html, is not matched
                    ' again.
                    startTagPos = InStr(searchStartFromPosition, htmlContent, searchStartTag, CompareMethod.Text)

                    'Loop for existence of another (start of) tag
                    While startTagPos > 0

                        'Determine the position of the end of the tag
                        Dim endTagPos As Integer = InStr(startTagPos, htmlContent, searchEndTag, CompareMethod.Text)
                        ' A start tag with no end tag after it is left as it is, and so is the rest.
                        If endTagPos = 0 Then Exit While

                        'Replace the content by a replace string
                        htmlContent = Left(htmlContent, startTagPos - 1) _
                            & replaceString _
                            & Mid(htmlContent, endTagPos + searchEndTag.Length)

                        'Return position of the first character after the start tag, to find possible other tags (or recursive content)
                        startTagPos = InStr(startTagPos + Len(replaceString), htmlContent, searchStartTag, CompareMethod.Text)
                    End While
                Catch ex As Exception
                    Throw ex
                End Try

                Return htmlContent
            End Function

            ''' <summary>
            ''' Removes each searchStartTag and the first searchEndTag after it, but keeps the text
            ''' between, so &lt;![if !vml]&gt;&lt;img&gt;&lt;![endif]&gt; becomes &lt;img&gt;. Each
            ''' round searches again from searchStartFromPosition. A start tag without an end tag
            ''' still loses the start tag. Exceptions are swallowed, and the content processed so
            ''' far is returned.
            ''' </summary>
            Public Shared Function RemoveHTMLTag(searchStartFromPosition As Integer, searchStartTag As String, searchEndTag As String, htmlContent As String) As String
                Dim startTagPos As Integer

                Try
                    startTagPos = InStr(searchStartFromPosition, htmlContent, searchStartTag, CompareMethod.Text)

                    'Loop for existence of another (start of) tag
                    While startTagPos > 0

                        'Remove the start tag.
                        htmlContent = Left(htmlContent, startTagPos - 1) _
                            & Mid(htmlContent, startTagPos + searchStartTag.Length)

                        'Determine the position of the end of the tag
                        Dim endTagPos As Integer = InStr(startTagPos, htmlContent, searchEndTag, CompareMethod.Text)

                        If endTagPos > 0 Then
                            'Remove the end tag.
                            htmlContent = Left(htmlContent, endTagPos - 1) _
                                & Mid(htmlContent, endTagPos + searchEndTag.Length)
                        End If

                        'Return position of the first character after the start tag, to find possible other tags (or recursive content)
                        startTagPos = InStr(searchStartFromPosition, htmlContent, searchStartTag, CompareMethod.Text)
                    End While
                Catch ex As Exception
                    'Continue, the image could simply not exist
                End Try
                Return htmlContent
            End Function

            ''' <summary>
            ''' Finds img tags with single- or double-quoted src values. Local images that exist on
            ''' disk are recorded under keys EmbeddedImage001, EmbeddedImage002 and so on, with the
            ''' file name as value and duplicates skipped, and their src values in htmlContent are
            ''' rewritten to bare file names. Web addresses, servlet paths and server blob links
            ''' aren't recorded. Empty content gives Nothing.
            ''' </summary>
            Public Shared Function ExtractImagesFromHtmlContent(ByRef htmlContent As String, filename As String, filePath As String, ByRef fileFolderPath As String) As Dictionary(Of String, String)
                If String.IsNullOrEmpty(htmlContent) Then
                    Return Nothing
                End If

                Dim imageRealPath As String
                Dim imageReferencePath As String
                Dim imageFileName As String
                Dim pattern As String
                Dim imageCount As Integer

                Dim htmlImages As Dictionary(Of String, String)

                Dim htmlContentCopy As String = htmlContent
                imageReferencePath = String.Empty
                imageRealPath = String.Empty
                htmlImages = New Dictionary(Of String, String)
                Dim controlImage As Boolean = False
                pattern = String.Empty
                For i As Integer = 1 To 2
                    Select Case i
                        Case 1
                            ' Group 2 is the src value. It stops at a double quote, > or
                            ' parenthesis, so values containing those characters are matched only
                            ' in part.
                            pattern = "(<img[^>]*src=')([^(\"">)]*)('[^<]*>)"
                            Exit Select
                        Case 2
                            pattern = "(<img[^>]*src="")([^(\"">)]*)(""[^<]*>)"
                            Exit Select
                    End Select
                    If (System.Text.RegularExpressions.Regex.IsMatch(htmlContent, pattern, RegexOptions.IgnoreCase Or RegexOptions.Multiline)) Then
                        ' Matches is taken over the content as it is at this point, so rewriting
                        ' htmlContent inside the loop doesn't disturb this pass; the second pass
                        ' sees the rewritten content.
                        For Each imageMatch As Match In System.Text.RegularExpressions.Regex.Matches(htmlContent, pattern, RegexOptions.IgnoreCase Or RegexOptions.Multiline)

                            imageReferencePath = imageMatch.Groups(2).Value
                            If (StringUtil.IsValidURL(imageReferencePath)) Then
                                imageRealPath = imageReferencePath
                                ' A link into the default website that contains
                                ' DocBinBlob.aspx?ID= is cut to start at that text and marked for
                                ' rewriting, so the src becomes the bare blob reference. It is not
                                ' recorded, because the name test below excludes it.
                                If (imageRealPath.IndexOf(OfficeCore.Setting.DefaultWebSite(False)) >= 0) Then
                                    Dim startCopy As Integer = imageRealPath.IndexOf("DocBinBlob.aspx?ID=")
                                    If (startCopy >= 0) Then
                                        imageRealPath = imageRealPath.Substring(startCopy, imageRealPath.Length - startCopy)
                                        controlImage = True
                                    End If
                                End If
                            Else
                                ' Local references use backslashes so the file name can be taken
                                ' after the last one: images/pic1.png gives pic1.png.
                                imageRealPath = Replace(imageReferencePath, "/", "\")
                            End If

                            If (InStrRev(imageRealPath, "\", -1, CompareMethod.Text) <> 0) Then
                                imageFileName = Mid(imageRealPath, InStrRev(imageRealPath, "\", -1, CompareMethod.Text) + 1)
                            Else
                                imageFileName = imageRealPath
                            End If

                            If (imageFileName IsNot Nothing AndAlso InStr(1, imageFileName, "DocBinBlob.aspx?ID=", CompareMethod.Text) = 0) Then

                                Dim isExist As Boolean = True
                                ' Only values longer than six characters are tested for http:,
                                ' https: or servlets\, so shorter values are treated as local.
                                If Len(imageRealPath) > 6 Then
                                    If Left(imageRealPath, 5).ToLower = "http:" Then
                                        isExist = False
                                    ElseIf Left(imageRealPath, 6).ToLower = "https:" Then
                                        isExist = False
                                    ElseIf imageRealPath.ToLower.Contains("servlets\") Then
                                        isExist = False
                                    End If
                                End If

                                If (isExist) Then
                                    Dim existedImageFolder As Boolean = False
                                    Dim ImageExistOrNot As Boolean = False
                                    ' A cid: reference is reduced to the part between the prefix
                                    ' and @, so cid:img1.png@x gives img1.png. Without @,
                                    ' everything after cid: is kept.
                                    If (InStr(1, imageFileName, "cid:", CompareMethod.Binary) <> 0) Then
                                        If (InStr(5, imageFileName, "@", CompareMethod.Binary) > 5) Then
                                            imageFileName = Mid(imageFileName, 5, InStr(5, imageFileName, "@", CompareMethod.Binary) - 5)
                                        Else
                                            imageFileName = Mid(imageFileName, 5, Len(imageFileName))
                                        End If
                                    End If

                                    ' fileFolderPath is joined without a separator, so it must end
                                    ' with a backslash, as the folder from GetFileAndFolderPath
                                    ' does.
                                    ImageExistOrNot = System.IO.File.Exists(fileFolderPath & imageFileName)

                                    If (ImageExistOrNot <> True) Then
                                        Try
                                            ' When the image isn't in the folder, filePath and all
                                            ' its subfolders are searched. The first hit's
                                            ' directory replaces fileFolderPath, which is ByRef
                                            ' and so also changes the caller's folder. A failing
                                            ' search counts as not found.
                                            Dim files() As String = Directory.GetFiles(filePath, imageFileName, SearchOption.AllDirectories)
                                            If (files.Length > 0) Then
                                                Dim copyDirectoryName As String = System.IO.Path.GetDirectoryName(files(0))
                                                fileFolderPath = copyDirectoryName
                                                existedImageFolder = True
                                            End If
                                        Catch ex As Exception
                                            existedImageFolder = False
                                        End Try
                                    End If
                                    If (existedImageFolder) OrElse ImageExistOrNot Then
                                        ' The counter grows only for new file names, so the keys
                                        ' EmbeddedImage001, EmbeddedImage002 and so on stay
                                        ' gap-free.
                                        If Not (htmlImages.ContainsValue(imageFileName)) Then
                                            imageCount += 1
                                            htmlImages.Add("EmbeddedImage" & imageCount.ToString.PadLeft(3, "0"c), imageFileName)
                                            controlImage = True
                                        End If
                                    End If
                                End If
                            End If

                            ' controlImage is never reset, so once any match sets it, every later
                            ' reference in both passes is rewritten too. String.Replace changes
                            ' all occurrences of that reference text, not only this tag.
                            If (controlImage) Then
                                htmlContent = htmlContent.Replace(imageReferencePath, imageFileName)
                            End If
                        Next
                    End If
                Next
                Return htmlImages
            End Function

            ''' <summary>
            ''' Handles background attributes in three forms: single-quoted, double-quoted and
            ''' unquoted. Each is rewritten to a double-quoted bare file name, and local files that
            ''' exist are recorded under keys backgroundImage001, backgroundImage002 and so on.
            ''' Matches are read from htmlContentCopy, the content before any rewriting, while the
            ''' rewrites go to htmlContent, which is ByRef.
            ''' </summary>
            Public Shared Function ExtractBackgroundImagesFromHtmlContent(htmlFileTempFolder As String, ByRef htmlContent As String) As Dictionary(Of String, String)
                Dim pattern As String = ""
                Dim regexReplacement As String = ""
                Dim htmlContentCopy As String = htmlContent
                Dim bgImagesDic As New Dictionary(Of String, String)
                Dim imagesCount As Integer

                For i As Integer = 1 To 3
                    Select Case i
                        Case 1
                            ' Example: background='img/bg.gif' becomes background="bg.gif". Groups
                            ' 3 to 5 (folder, separator, name) rebuild the original path
                            ' img/bg.gif.
                            pattern = "(<[^>]*background=)(')([^""]*)(\\|\/)([^\\\/""]*)(')([^<]*>)"
                            regexReplacement = "$1""$5""$7"
                            Exit Select
                        Case 2
                            ' Example: background="img/bg.gif" becomes background="bg.gif". Groups
                            ' 2 to 4 rebuild img/bg.gif.
                            pattern = "(<[^>]*background="")([^""]*)(\\|\/)([^\\\/""]*)(""[^<]*>)"
                            regexReplacement = "$1$4$5"
                            Exit Select
                        Case 3
                            ' Example: background=img/bg.gif> becomes background="bg.gif">. Group
                            ' 2 is img/, separator included, and group 3 is the name.
                            pattern = "(<[^>]*background=)([^""'][^\s]*[\\\/])([^\s\\\/]*)([\s>])"
                            regexReplacement = "$1""$3""$4"
                            Exit Select
                    End Select

                    If (System.Text.RegularExpressions.Regex.IsMatch(htmlContent, pattern, RegexOptions.IgnoreCase Or RegexOptions.Multiline)) Then
                        ' All matches of the pattern are rewritten at once; the loop below then
                        ' reads the unmodified copy to learn the original paths.
                        htmlContent = System.Text.RegularExpressions.Regex.Replace(htmlContent, pattern, regexReplacement, RegexOptions.IgnoreCase Or RegexOptions.Multiline)
                        Dim piccontent As String = ""

                        Dim value As String
                        value = ""
                        For Each bgMatch As Match In System.Text.RegularExpressions.Regex.Matches(htmlContentCopy, pattern, RegexOptions.IgnoreCase Or RegexOptions.Multiline)
                            Dim bgpos As Integer = InStr(1, bgMatch.Value, "background=", CompareMethod.Text)
                            bgpos = bgpos + 10
                            If bgpos > 0 Then
                                If Left(bgMatch.Value, 1) = """" Then
                                    piccontent = Right(bgMatch.Value, Len(bgMatch.Value) - 1)
                                End If

                                Select Case i
                                    Case 1
                                        value = bgMatch.Groups(3).Value & bgMatch.Groups(4).Value & bgMatch.Groups(5).Value
                                        Exit Select
                                    Case 2
                                        value = bgMatch.Groups(2).Value & bgMatch.Groups(3).Value & bgMatch.Groups(4).Value
                                        Exit Select
                                    Case 3
                                        value = bgMatch.Groups(2).Value & bgMatch.Groups(3).Value
                                        Exit Select
                                End Select

                                Dim tempImgContent As String = bgMatch.Value
                                Dim searchcharIndex As Integer = InStr(bgMatch.Index + 1, htmlContentCopy, "background=", CompareMethod.Text) + 10
                                Dim searchStartIndex As Integer = 0
                                bgpos = InStr(1, tempImgContent, "background=", CompareMethod.Text) - 1 + 11

                                Dim bFileExist As Boolean
                                Dim filename As String
                                value = Replace(value, "/", "\")
                                If Not htmlFileTempFolder.EndsWith("\") Then
                                    htmlFileTempFolder = htmlFileTempFolder & "\"
                                End If

                                ' Existence is tested on the path as written in the HTML, relative
                                ' to the temp folder and before the cleanup below, so img/bg.gif
                                ' is looked up as <temp>\img\bg.gif.
                                bFileExist = System.IO.File.Exists(htmlFileTempFolder & value)

                                If (InStrRev(value, "\", -1, CompareMethod.Text) <> 0) Then
                                    filename = Mid(value, InStrRev(value, "\", -1, CompareMethod.Text) + 1)
                                Else
                                    filename = value
                                End If

                                If (InStr(1, filename, "DocBinBlob.aspx?ID=", CompareMethod.Text) = 0) Then
                                    ' An http or https background ends the whole pass for this
                                    ' pattern, not just this match.
                                    If Len(value) > 6 AndAlso (LCase(Left(value, 5)) = "http:" Or LCase(Left(value, 6)) = "https:") Then
                                        Exit For
                                    End If

                                    If (InStr(1, value, ":", CompareMethod.Text) <> 0) Then
                                        value = value
                                    Else
                                        ' Without a drive colon, a leading . and then a leading \
                                        ' are dropped, so .\img\bg.gif becomes img\bg.gif.
                                        If (Left(value, 1) = ".") Then
                                            value = Mid(value, 2)
                                        End If

                                        If (Left(value, 1) = "\") Then
                                            value = Mid(value, 2)
                                        End If
                                    End If

                                    value = Replace(value, "file:\\\", "")
                                    value = Replace(value, "%20", " ")
                                    If Left(value, 1) = "'" And Right(value, 1) = "'" Then
                                        value = Left(value, Len(value) - 1)
                                        value = Right(value, Len(value) - 1)
                                    End If
                                    If Right(value, 1) = ">" Then
                                        value = Left(value, Len(value) - 1)
                                    End If

                                    If (bFileExist) Then
                                        ' Entries are keyed by the counter with the bare file name
                                        ' as value, and only files found on disk are recorded.
                                        If Not (bgImagesDic.ContainsValue(value)) Then
                                            imagesCount = imagesCount + 1
                                            bgImagesDic.Add("backgroundImage" & imagesCount.ToString.PadLeft(3, "0"c), filename)
                                        End If
                                    End If
                                ElseIf (InStr(1, value, Replace(OfficeCore.Setting.DefaultWebSite(True) & "docs/", "/", "\"), CompareMethod.Text) > 0) Then
                                    ' Applies only to blob references whose path contains the
                                    ' default website's docs folder, compared with slashes turned
                                    ' into backslashes.
                                    htmlContent = Left(htmlContent, bgpos + searchcharIndex - 1) & """" & filename & """" & " " & Mid(htmlContent, Len(Left(htmlContent, bgpos + searchcharIndex - 1)) + 1)
                                End If
                            End If
                        Next
                    End If
                Next
                Return bgImagesDic
            End Function

            ''' <summary>
            ''' Uses the default website as the base. Any error is rethrown as a new Exception that
            ''' carries only the message.
            ''' </summary>
            Public Shared Function RemoveDocViewASPXPageURLReference(htmlContent As String) As String
                Try
                    Return RemoveDocViewASPXPageURLReference(htmlContent, OfficeCore.Setting.DefaultWebSite(False))
                Catch ex As Exception
                    Throw New Exception(ex.Message)
                End Try
            End Function

            ''' <summary>
            ''' Strips the base URL in front of DocView.aspx links. The text between the nearest =
            ''' before /DocView.aspx and the D of DocView, slash included, is compared with baseURL
            ''' without regard to case and cut out when equal. With baseURL site/,
            ''' href=site/DocView.aspx?ID=5 becomes href=DocView.aspx?ID=5. Nothing is done unless
            ''' both /DocView.aspx and &lt;A occur.
            ''' </summary>
            Public Shared Function RemoveDocViewASPXPageURLReference(htmlContent As String, baseURL As String) As String
                Dim isExistDocViewHyperlink As Boolean = False
                If InStr(1, htmlContent, "/DocView.aspx", CompareMethod.Text) <> 0 AndAlso InStr(1, htmlContent, "<A", CompareMethod.Text) <> 0 Then
                    isExistDocViewHyperlink = True
                End If

                If (isExistDocViewHyperlink) Then
                    Dim controlNumber As Integer

                    Dim startPosition As Integer = 1
                    ' Each round moves on to the next /DocView.aspx. The loop stops when baseURL
                    ' no longer occurs from startPosition on, or after 5000 rounds.
                    While InStr(startPosition, htmlContent, baseURL, CompareMethod.Text) <> 0 AndAlso controlNumber < 5000
                        controlNumber += 1
                        startPosition = InStr(startPosition, htmlContent, "/DocView.aspx", CompareMethod.Text)
                        startPosition = startPosition + 1

                        Dim startReferenceIndex As Integer = InStrRev(htmlContent, "=", startPosition, CompareMethod.Text)

                        startReferenceIndex = startReferenceIndex + 1

                        ' This also catches the wrap-around to position 1 when no further
                        ' /DocView.aspx exists, so the method returns there.
                        If (startPosition - startReferenceIndex < 1) Then
                            Return htmlContent
                        End If

                        Dim webURL As String = Mid(htmlContent, startReferenceIndex, startPosition - startReferenceIndex)
                        If (String.Compare(webURL, baseURL, True) = 0) Then
                            htmlContent = Left(htmlContent, startReferenceIndex - 1) & Mid(htmlContent, startPosition)
                        End If
                    End While
                End If

                Return htmlContent
            End Function
        End Class
    End Class
End Namespace
