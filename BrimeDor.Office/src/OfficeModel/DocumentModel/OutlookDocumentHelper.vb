' Connects the document-save pipeline to Outlook mail items by answering the IOfficeDocumentHelper
' callbacks against the active MailItem taken from the OfficeUIHelper. It fills DocumentData with
' subject, sender, recipients and conversation index, writes the HTML body and attachments to
' disk, and stamps custom properties on the item after a save. Unsent mail is held in a single
' pending slot and saved through SaveDocumentDelegate once a matching item appears in Sent Items.
' Account mapping runs in two steps: PrepareAccountMappingData builds _contactPersonList from
' external recipients, then each PerformAccountMapping call moves one contact into the save data,
' and isSaveNextDocumentCopy stays True while contacts remain. Attachment scanning and recipient
' lookups keep scratch values and caches in Shared fields, which every instance reads and
' overwrites.
Imports System.ComponentModel
Imports System.Text
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper
Imports BrimeDor.Office.Personalization
Imports Microsoft.Office.Interop
Imports System.IO
Imports BrimeDor.Office.OfficeModel.DocumentModel.Interfaces
Imports BrimeDor.Office.OfficeModel.ContactPersonModel
Imports BrimeDor.Office.OfficeModel.AccountOpportunityModel
Imports BrimeDor.Office.Client.Utils
Imports System.Text.RegularExpressions
Imports System.DirectoryServices
Imports BrimeDor.Office.Exceptions
Imports System.Reflection

Namespace OfficeModel.DocumentModel

    Public Class OutlookDocumentHelper
        Implements IOfficeDocumentHelper

        ''' <summary>
        ''' Shared scratch accessor, reassigned for each attachment or recipient being read;
        ''' GetAttachmentsList, GenerateMailItemHtmlDocumentBodyImages and IsInternal all overwrite
        ''' it, so its value belongs to whichever of them ran last.
        ''' </summary>
        Private Shared _outlookPropertyAccessor As Outlook.PropertyAccessor
        ''' <summary>
        ''' Schema prefix for MAPI property tags; each tag below is appended to it to form the
        ''' property name that PropertyAccessor.GetProperty expects.
        ''' </summary>
        Private Shared _schemaBaseURL As String = "http://schemas.microsoft.com/mapi/proptag/"
        ''' <summary>
        ''' Tag names read through PropertyAccessor: method, content ID, file name and flags for
        ''' attachments, and SMTP address, e-mail address, account and display name for address
        ''' entries.
        ''' </summary>
        Private Shared _schemaPR_ATTACH_METHOD As String = _schemaBaseURL & "0x37050003"
        Private Shared _schemaPR_ATTACH_CONTENT_ID As String = _schemaBaseURL & "0x3712001F"
        Private Shared _schemaPR_ATTACH_TAG As String = _schemaBaseURL & "0x370A0102"  'EmbeddedImageId. [gif,png,jpg] stored in SMTP client. BYTEArray
        Private Shared _schemaPR_ATTACH_FILENAME As String = _schemaBaseURL & "0x3704001F"
        Private Shared _schemaPR_ATTACH_FLAGS As String = _schemaBaseURL & "0x37140003"
        Private Shared _schemaPR_SMTP_ADDRESS As String = _schemaBaseURL & "0x39FE001F"
        Private Shared _schemaPR_EMAILADDRESS As String = _schemaBaseURL & "0x3003001F"
        Private Shared _schemaPR_ACCOUNT As String = _schemaBaseURL & "0x3A00001F"
        Private Shared _schemaPR_DISPLAY_NAME As String = _schemaBaseURL & "0x3001001E"

        ''' <summary>
        ''' Scratch values for the attachment currently being examined, Shared and overwritten for
        ''' every attachment by both attachment loops; they are typed String and compared against
        ''' numbers and enum values through Visual Basic's implicit conversion.
        ''' </summary>
        Private Shared _attachmentMethod As String
        Private Shared _attachmentContentID As String
        Private Shared _attachmentFlag As String
        Private Shared _attachmentFilename As String

        ''' <summary>
        ''' Pending delayed save: the unsent mail and the parameters to use once it is sent. The
        ''' default pair has a Nothing key, which sentItems_ItemAdd treats as nothing queued; only
        ''' one mail can be pending, and a new QueueUpSave replaces the previous pair.
        ''' </summary>
        Private _mailItemKVP As New KeyValuePair(Of Outlook.MailItem, SaveDocumentParameters)
        ''' <summary>
        ''' Contacts mapped from external recipients; each PerformAccountMapping call removes one,
        ''' and isSaveNextDocumentCopy reports whether any remain.
        ''' </summary>
        Private _contactPersonList As List(Of ContactPersonData)
        ''' <summary>
        ''' Upper-cased addresses from the global address list, filled once per process by
        ''' BuildInternalAddressesList and kept for every later call.
        ''' </summary>
        Private Shared _globalAddressList As List(Of String)
        ''' <summary>
        ''' Cache of directory lookups keyed by user account, holding the SearchResult or Nothing
        ''' when no search matched, so each account is looked up once per process.
        ''' </summary>
        Private Shared inquireActiveDirectoryUserList As System.Collections.Specialized.HybridDictionary
        ''' <summary>
        ''' Sent Items folder of the queued mail's session, kept so the folder whose Items
        ''' collection raises ItemAdd stays referenced while the save is pending.
        ''' </summary>
        Private sentFolder As Outlook.MAPIFolder
        Private _saveDocumentDelegate As DocumentHelper.SaveDocumentDelegate
        ''' <summary>
        ''' UI helper captured at queue time, so the delayed save runs against the same context that
        ''' requested it.
        ''' </summary>
        Private _queuedUIHelper As OfficeUIHelper


        ''' <summary>
        ''' Callback that performs the actual save; QueueUpSave and sentItems_ItemAdd call it with
        ''' this helper as the second argument.
        ''' </summary>
        Public Property SaveDocumentDelegate() As DocumentHelper.SaveDocumentDelegate Implements IOfficeDocumentHelper.SaveDocumentDelegate
            Get
                Return _saveDocumentDelegate
            End Get
            Set(ByVal value As DocumentHelper.SaveDocumentDelegate)
                _saveDocumentDelegate = value
            End Set
        End Property

        ''' <summary>
        ''' Keys for the uiHelper indexer: DocumentData holds the current DocumentData,
        ''' DelayedSaveTriggered flags that a save is waiting for the mail to be sent.
        ''' </summary>
        Public Enum DataFields
            DocumentData
            DelayedSaveTriggered
        End Enum

        ''' <summary>
        ''' Values compared against the attachment flags property read from each attachment; when
        ''' that property is missing but a content ID exists, the attachment is treated as
        ''' EmbeddedImage.
        ''' </summary>
        Private Enum OutlookAttachmentTypes
            Attachment = 0
            EmbeddedImage = 4
            Reference = 8
        End Enum

        ''' <summary>
        ''' Declared WithEvents, so assigning a folder's Items collection attaches sentItems_ItemAdd
        ''' and assigning Nothing detaches it.
        ''' </summary>
        Private WithEvents sentItems As Outlook.Items

        ''' <summary>
        ''' No delete is performed; Nothing converts to False for the Boolean result.
        ''' </summary>
        Public Function DeleteDocumentData(ByRef uiHelper As OfficeUIHelper) As Boolean Implements IOfficeDocumentHelper.DeleteDocumentData
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns a fresh DocumentData whose type follows the incoming or outgoing default and
        ''' which allows the document type to be retrieved automatically later.
        ''' </summary>
        Public Function RetrieveDocumentData(ByRef uiHelper As OfficeUIHelper) As DocumentData Implements IOfficeDocumentHelper.RetrieveDocumentData
            Dim doc As New DocumentData()
            doc.EnableDocumentTypeAutoRetrieval = True
            doc.Type = GetDefaultDocumentType(uiHelper)
            Return doc
        End Function

        ''' <summary>
        ''' Reads the SavedToSynergy custom property of the active mail; no active mail or an empty
        ''' value gives False, any other text goes through CBool, which throws for text that is not
        ''' a Boolean.
        ''' </summary>
        Public Function IsSaveToServer(ByRef uiHelper As OfficeUIHelper) As Boolean Implements IOfficeDocumentHelper.IsSaveToServer
            Dim mailItem As Outlook.MailItem = uiHelper.GetActiveItem()

            If mailItem IsNot Nothing Then
                Dim ItemCustomProperties As New ItemCustomProperties(mailItem)

                If String.IsNullOrEmpty(ItemCustomProperties.Item(DocumentCustomProperties.SavedToSynergy)) Then
                    Return False
                Else
                    Return CBool(ItemCustomProperties.Item(DocumentCustomProperties.SavedToSynergy))
                End If
            End If

            Return False
        End Function

        ''' <summary>
        ''' Picks the configured default document type for incoming or outgoing mail; a non-mail
        ''' active item throws NotSupportedException before the Try, while any failure inside the
        ''' Try yields 0.
        ''' </summary>
        Public Function GetDefaultDocumentType(ByRef uiHelper As OfficeUIHelper) As Integer Implements IOfficeDocumentHelper.GetDefaultDocumentType
            If Not TypeOf uiHelper.GetActiveItem() Is Outlook.MailItem Then
                Throw New NotSupportedException
            End If

            Dim result As Integer
            Try
                If IsIncomingMailItem(uiHelper.GetActiveItem()) Then
                    Return OfficeCore.Setting.MSOutlook.EmailManagement.DefaultDocumentTypeForIncomingEmail
                Else
                    Return OfficeCore.Setting.MSOutlook.EmailManagement.DefaultDocumentTypeForOutgoingEmail
                End If

            Catch ex As Exception
                result = 0
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Decides whether a save may proceed. On the main thread the current folder must not be
        ''' Junk or Outbox, and data already marked as saved stops the save with a message; the
        ''' sent, already-saved and account checks run there only when more than one item is
        ''' selected. Off the main thread no message is shown, and the active mail must be sent, not
        ''' yet saved, and pass the account rule.
        ''' </summary>
        Public Function CheckAllowSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData, ByVal saveMethod As SaveMethod) As Boolean Implements IOfficeDocumentHelper.CheckAllowSave
            If (uiHelper.IsMainThread) Then
                'Check Active MailItem InValidFolder
                If IsValidFolder(uiHelper) Then
                    ' Checks related to multiple MailItems selection
                    If Not IsNothing(uiHelper.SelectedItems) AndAlso uiHelper.SelectedItems.Count > 1 Then
                        ' In a multi-selection every item must be a mail item; anything else
                        ' aborts by exception rather than returning False.
                        If Not TypeOf uiHelper.GetActiveItem() Is Outlook.MailItem Then
                            Throw New NotSupportedException
                        End If

                        'Check Active MailItem IsSaveToServer
                        If IsSavedToServer(uiHelper.GetActiveItem()) Then
                            Return False
                        End If

                        'Check Active MailItem IsSend
                        If Not (DirectCast(uiHelper.GetActiveItem(), Outlook.MailItem)).Sent Then
                            Return False
                        End If

                        'Check Active MailItem IsAccountMandatory
                        If data.TypeDefinition.UseAccount = 2 AndAlso data.AccountID = Guid.Empty AndAlso data.AccountMappingDataList.Count = 0 Then
                            Throw New SaveFaild_MandatoryAccountException()
                        End If
                    End If

                    'Check SelectedItems's MailItem are saving
                    If data.IsSavedToSynergy Then
                        OfficeUIHelper.ShowMessage(OfficeCore.Term.String(36580, "The selected E-mail is already saved to Calvetro Synergy Enterprise."), OfficeUIHelper.MessageType.Information, False)
                        Return False
                    End If

                Else
                    OfficeUIHelper.ShowMessage(OfficeCore.Term.String(36581, "The selected E-mail in current folder is not allowed to save to Calvetro Synergy Enterprise."), OfficeUIHelper.MessageType.Information, False)
                    Return False
                End If
            Else
                'Check Active MailItem IsSaveToServer
                If IsSavedToServer(uiHelper.GetActiveItem()) Then
                    Return False
                End If

                'Check Active MailItem IsSend
                If Not (DirectCast(uiHelper.GetActiveItem(), Outlook.MailItem)).Sent Then
                    Return False
                End If

                'Check Active MailItem IsAccountMandatory
                If data.TypeDefinition.UseAccount = 2 AndAlso data.AccountID = Guid.Empty AndAlso data.AccountMappingDataList.Count = 0 Then
                    Throw New SaveFaild_MandatoryAccountException()
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' Defaults for a quick save as a new document with body and attachments allowed; automatic
        ''' account mapping is on and Data is left for the caller to fill.
        ''' </summary>
        Public Function GetDefaultSaveDocumentParameters(ByRef uiHelper As OfficeUIHelper) As SaveDocumentParameters Implements IOfficeDocumentHelper.GetDefaultSaveDocumentParameters
            Return New DocumentHelper.SaveDocumentParameters With {.SaveMethod = SaveMethod.QuickSave, _
                                                                   .SaveAsMode = SaveAsModes.NewDocument, _
                                                                   .SaveAsDocumentBody = True, _
                                                                   .AllowSaveAsExistingDocument = False, _
                                                                   .AllowSaveAsNewDocument = True, _
                                                                   .AllowSaveAsBody = True, _
                                                                   .AllowSaveAsAttachment = True, _
                                                                   .FilePath = String.Empty, _
                                                                   .FileName = String.Empty, _
                                                                   .FileItemFolderPath = String.Empty, _
                                                                   .Attachments = New List(Of FileDetail), _
                                                                   .ShowDocumentSaveAsModeControl = False, _
                                                                   .ShowSaveAsBodyOrAttachmentControl = False, _
                                                                   .ShowMainDocumentControl = True, _
                                                                   .ShowAccountControl = True, _
                                                                   .ShowResourceControl = True, _
                                                                   .ShowPublishAsControl = False, _
                                                                   .ShowFollowUpControl = True, _
                                                                   .ShowSaveAsDraftButton = False, _
                                                                   .ShowKnownRecipientsLinkLabel = False, _
                                                                   .DocumentDataPreparedBySaveDocumentCopiesLogic = False, _
                                                                   .ShowAutomaticallyMapAccountControl = True, _
                                                                   .AutomaticallyMapAccounts = True, _
                                                                   .Data = Nothing}
        End Function

        ''' <summary>
        ''' The body is cleaned before images are extracted, and image extraction rewrites cid:
        ''' references to local file names, so the written HTML points at the image files saved in
        ''' fileFolderPath. Returns the processed file path, or Nothing when the file could not be
        ''' created.
        ''' </summary>
        Public Function ConvertToHtmlDocument(ByVal uiHelper As OfficeUIHelper, ByVal filename As String, ByVal filePath As String, ByVal fileFolderPath As String) As String Implements IOfficeDocumentHelper.ConvertToHtmlDocument
            ' There are some mail item was wrong naming rule by .net code flaw,
            ' like: <style type="text/css">.style1{width:100%;}\r\n.style2{text-decoration: underline;}
            ' codes will from "{" to "}" as CSS selector, there are random conditions:
            ' 1) Inline code write "{}"
            ' 2) Mobile read mail, and reply (Official design does not care be replied msg)
            ' So Replace "}" to ";}" by logic:
            '      From "<Style" to "</Style>"
            '      Check the latest code is CSS selector, if true , replace "}" to ";}"
            Try
                Dim HTMLBody As String
                Dim temp As String
                Dim html As Byte()
                Dim sVirtualFileName As String

                Dim mailItem As Outlook.MailItem = DirectCast(uiHelper.GetActiveItem(), Outlook.MailItem)
                HTMLBody = mailItem.HTMLBody
                HTMLBody = CheckEmptyBraces(HTMLBody)
                HTMLBody = RemoveSpaceBetweenStyle(HTMLBody)
                GenerateMailItemHtmlDocumentBodyImages(uiHelper, mailItem, fileFolderPath, HTMLBody)

                ' Encoded as UTF-8 to match the encoding passed to GetProcessingHtmlFile.
                html = (New System.Text.UTF8Encoding()).GetBytes(HTMLBody)
                sVirtualFileName = System.IO.Path.Combine(filePath, filename)

                If BrimeDor.Office.Client.Utils.FileUtil.CreateFile((sVirtualFileName), html) Then
                    temp = DocumentHelper.GetProcessingHtmlFile((sVirtualFileName), filename, filePath, Encoding.UTF8)

                    Return temp
                End If
            Catch ex As Exception
                Throw ex
            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Rewrites every closing brace in the first style block as ';}', so an empty rule '{}'
        ''' becomes '{;}'. InStr is 1-based, hence the -1 offsets, and +8 covers the length of
        ''' '&lt;/style&gt;'. Example: for '&lt;style&gt;a{}&lt;/style&gt;' the positions are 1 and
        ''' 11, the substring length is 11-1+8=18, the whole block, which becomes
        ''' '&lt;style&gt;a{;}&lt;/style&gt;'. Only the first block is changed; text before and
        ''' after it is kept.
        ''' </summary>
        Private Function CheckEmptyBraces(ByVal HTMLBody As String) As String
            Dim s As String
            Dim intStyle As Integer = InStr(HTMLBody, "<style", CompareMethod.Text)
            Dim intEndStyle As Integer = InStr(HTMLBody, "</style>", CompareMethod.Text)

            ' Nothing changes unless both tags exist and the opening tag comes first.
            If intStyle > 0 AndAlso intEndStyle > 0 AndAlso intStyle < intEndStyle Then
                s = HTMLBody.Substring(intStyle - 1, intEndStyle - intStyle + 8)

                If (s.Contains("}")) Then
                    s = Replace(s, "}", ";}", 1, -1, CompareMethod.Binary)
                    HTMLBody = Microsoft.VisualBasic.Left(HTMLBody, intStyle - 1) + s + Mid(HTMLBody, intEndStyle + 8)
                End If
            End If

            Return HTMLBody
        End Function

        ''' <summary>
        ''' Drops a trailing '; ' before the closing quote of each inline style attribute, scanning
        ''' left to right. Example: in style="color:red; " InStr finds the attribute at 1, intKey
        ''' becomes 8 (first value character), the closing quote is at 19, and Substring(6, 13) is
        ''' the value with both quotes; '; "' becomes a single quote, giving style="color:red".
        ''' </summary>
        Private Function RemoveSpaceBetweenStyle(ByVal HTMLBody As String) As String
            Try
                Dim key As Object = "style="""
                Dim terminater As Object = """"
                Dim intKey As Integer = InStr(HTMLBody, key, CompareMethod.Text)
                Dim intTerminator As Integer
                Dim s As String
                While intKey > 0
                    intKey += 7
                    ' The search for the closing quote starts inside the value, so the opening
                    ' quote is not matched.
                    intTerminator = InStr(intKey, HTMLBody, terminater, CompareMethod.Text)

                    s = HTMLBody.Substring(intKey - 2, intTerminator - intKey + 2)
                    If (s.Contains("; """)) Then
                        ' Left keeps everything up to and including 'style=', and Mid resumes just
                        ' after the original closing quote, so the rebuilt value takes the place
                        ' of the old one.
                        HTMLBody = Microsoft.VisualBasic.Left(HTMLBody, intKey - 2) + Replace(s, "; """, terminater, 1, -1, CompareMethod.Binary) + Mid(HTMLBody, intTerminator + terminater.Length)
                    End If
                    ' Resumes from intKey, which points past the previous key, so the same
                    ' attribute is not found again even though the body may have shrunk.
                    intKey = InStr(intKey, HTMLBody, "style=""", CompareMethod.Text)
                End While
            Catch ex As Exception
                Throw ex
            End Try

            Return HTMLBody
        End Function

        ''' <summary>
        ''' Stores the data in the uiHelper under DataFields.DocumentData for later steps to read.
        ''' </summary>
        Public Function UpdateDocumentData(ByRef uiHelper As OfficeUIHelper, ByVal data As DocumentData) As Boolean Implements IOfficeDocumentHelper.UpdateDocumentData
            uiHelper(DataFields.DocumentData) = data
            Return True
        End Function

        ''' <summary>
        ''' A mail that is still being written is saved once it has been sent and reaches Sent
        ''' Items; any other item is saved now through SaveDocumentDelegate.
        ''' </summary>
        Public Function QueueUpSave(ByRef uiHelper As OfficeUIHelper, ByVal saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.QueueUpSave
            Dim mailItem As Outlook.MailItem = TryCast(uiHelper.GetActiveItem(), Outlook.MailItem)
            If mailItem IsNot Nothing AndAlso Not mailItem.Sent Then
                ' Only one pending mail is kept; queueing another before the first is sent
                ' replaces this pair and the helper.
                _mailItemKVP = New KeyValuePair(Of Outlook.MailItem, SaveDocumentParameters)(mailItem, saveDocumentParameters)
                _queuedUIHelper = uiHelper
                sentFolder = mailItem.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
                ' Assigning the WithEvents field subscribes sentItems_ItemAdd to additions in Sent
                ' Items.
                sentItems = sentFolder.Items
                ' Marks the helper so callers can tell the save is deferred; True is returned even
                ' though nothing has been saved yet.
                uiHelper(DataFields.DelayedSaveTriggered) = True
                Return True
            End If
            ' Sent mail and non-mail items are saved at once, and the delegate's result is
            ' returned.
            Return _saveDocumentDelegate(uiHelper, Me, saveDocumentParameters)
        End Function

        ''' <summary>Saves the queued mail when it arrives in Sent Items.</summary>
        Private Sub sentItems_ItemAdd(ByVal item As Object) Handles sentItems.ItemAdd
            Dim sentMail As Outlook.MailItem = TryCast(item, Outlook.MailItem)
            ' A sent copy is matched to the queued draft by ConversationIndex; unrelated items
            ' arriving in Sent Items, or an event with nothing queued, are ignored.
            If sentMail Is Nothing OrElse _mailItemKVP.Key Is Nothing OrElse sentMail.ConversationIndex <> _mailItemKVP.Key.ConversationIndex Then Return
            ' The pending state is copied and cleared, and the event is unhooked by clearing
            ' sentItems, before the delegate runs, so a save that queues again or a later Sent
            ' Items event cannot repeat this save.
            Dim saveDocumentParameters As SaveDocumentParameters = _mailItemKVP.Value
            Dim uiHelper As OfficeUIHelper = _queuedUIHelper
            _mailItemKVP = New KeyValuePair(Of Outlook.MailItem, SaveDocumentParameters)
            _queuedUIHelper = Nothing
            sentItems = Nothing
            uiHelper(DataFields.DelayedSaveTriggered) = False
            _saveDocumentDelegate(uiHelper, Me, saveDocumentParameters)
        End Sub

        ''' <summary>
        ''' Quick save needs no extra Outlook-specific data, so this returns True.
        ''' </summary>
        Public Function PopulateDataForQuickSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.PopulateDataForQuickSave
            Return True
        End Function

        ''' <summary>
        ''' True while account mapping has left contacts in _contactPersonList, which tells the
        ''' caller to save another copy.
        ''' </summary>
        Public ReadOnly Property isSaveNextDocumentCopy() As Boolean Implements IOfficeDocumentHelper.isSaveNextDocumentCopy
            Get
                Return Not Me._contactPersonList Is Nothing AndAlso Me._contactPersonList.Count > 0
            End Get
        End Property

        ''' <summary>
        ''' Moves the next mapped contact from _contactPersonList into the save parameters, one
        ''' contact per call.
        ''' </summary>
        Public Sub PerformSaveDocumentCopiesLogic(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) Implements IOfficeDocumentHelper.PerformSaveDocumentCopiesLogic
            Try
                PerformAccountMapping(saveDocumentParameters)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds _contactPersonList from the active mail's participants before copies are saved.
        ''' </summary>
        Public Sub PrepareSaveDocumentCopiesData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) Implements IOfficeDocumentHelper.PrepareSaveDocumentCopiesData
            Try
                PrepareAccountMappingData(uiHelper, saveDocumentParameters)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Has no body, so it returns the Boolean default False.
        ''' </summary>
        Public Function SavePhysicalFile(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters, Optional ByRef fileName As String = "", Optional ByRef filePath As String = "", Optional ByRef fileFolderPath As String = "", Optional ByVal saveInTemporaryFolder As Boolean = True) As Boolean Implements IOfficeDocumentHelper.SavePhysicalFile

        End Function

        ''' <summary>
        ''' Has no body, so it returns the Boolean default False.
        ''' </summary>
        Public Function BeforeSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.BeforeSave

        End Function

        Public Function Saving(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.Saving
            Return True
        End Function

        ''' <summary>
        ''' After a direct save the custom properties are written to the active mail while holding a
        ''' lock on the mail object, so writes through this path to the same item do not overlap;
        ''' when SaveImmediately is False nothing is written.
        ''' </summary>
        Public Function AfterSave(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.AfterSave
            If saveDocumentParameters.SaveImmediately Then
                Dim mailItem As Outlook.MailItem = uiHelper.GetActiveItem()
                SyncLock (mailItem)
                    Dim ItemCustomProperties As New ItemCustomProperties(mailItem)
                    DocumentHelper.SetDocumentCustomProperties(ItemCustomProperties, saveDocumentParameters.Data)
                End SyncLock
            End If

            Return True
        End Function

        ''' <summary>
        ''' Saves each qualifying attachment of the active mail under fileFolderPath and lists it in
        ''' saveDocumentParams.Attachments. Attachments that carry a content ID are skipped unless
        ''' they pass the signature test; among the rest, method 1 and 5 are saved as files, and
        ''' method 6 replaces everything with a .msg copy of the whole mail.
        ''' </summary>
        Public Function GetAttachmentsList(ByRef uiHelper As OfficeUIHelper, ByVal fileFolderPath As String, ByRef saveDocumentParams As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.GetAttachmentsList
            Dim isSignatureAttachment As Boolean
            Try
                Dim mailItem As Outlook.MailItem = uiHelper.GetActiveItem
                Dim attachmentFilePath As String
                Dim attachmentFilename As String
                Dim attachmentExt As String
                Dim isAttachment As Boolean
                Dim isEmbeddedImage As Boolean
                Dim isReference As Boolean
                Dim isAttachmentFlag As Boolean

                ' Outlook collections are 1-based, so the loop runs from 1 to Count.
                For i = 1 To mailItem.Attachments.Count
                    isSignatureAttachment = False

                    _outlookPropertyAccessor = mailItem.Attachments.Item(i).PropertyAccessor

                    ' Each property read is guarded separately: GetProperty throws when a property
                    ' is absent, and the value then falls back to empty.
                    Try
                        _attachmentContentID = _outlookPropertyAccessor.GetProperty(_schemaPR_ATTACH_CONTENT_ID)
                    Catch ex As Exception
                        _attachmentContentID = String.Empty
                    End Try
                    Try
                        _attachmentMethod = _outlookPropertyAccessor.GetProperty(_schemaPR_ATTACH_METHOD)
                    Catch ex As Exception
                        _attachmentMethod = String.Empty
                    End Try
                    Try
                        _attachmentFlag = _outlookPropertyAccessor.GetProperty(_schemaPR_ATTACH_FLAGS)
                    Catch ex As Exception
                        If String.IsNullOrEmpty(_attachmentContentID) Then
                            _attachmentFlag = String.Empty
                        Else
                            _attachmentFlag = OutlookAttachmentTypes.EmbeddedImage
                        End If
                    End Try
                    Try
                        ' An embedded image is named by its content ID; any other attachment by
                        ' its stored file-name property.
                        If Not (String.IsNullOrEmpty(_attachmentContentID)) AndAlso _attachmentFlag = OutlookAttachmentTypes.EmbeddedImage Then
                            _attachmentFilename = _attachmentContentID
                        Else
                            _attachmentFilename = _outlookPropertyAccessor.GetProperty(_schemaPR_ATTACH_FILENAME)
                        End If
                    Catch ex As Exception
                        _attachmentFilename = ""
                    End Try

                    ' The flag counts as a plain attachment when it is absent, 0 (Attachment) or 8
                    ' (Reference).
                    isAttachmentFlag = (String.IsNullOrEmpty(_attachmentFlag) OrElse
                                        _attachmentFlag = OutlookAttachmentTypes.Attachment OrElse
                                        _attachmentFlag = OutlookAttachmentTypes.Reference)

                    ' When the resolved name equals the attachment's file name, ignoring case and
                    ' surrounding spaces, the item is kept as a signature attachment if its
                    ' content ID does not start with that name, or equals it exactly, and the flag
                    ' qualifies. Example: flag 0, file name 'logo.png' and content ID 'abc' give
                    ' True; content ID 'logo.png@1' starts with the name and gives False.
                    If (Not String.IsNullOrEmpty(_attachmentFilename) AndAlso
                        Not String.IsNullOrEmpty(mailItem.Attachments.Item(i).FileName) AndAlso
                        Trim(LCase(_attachmentFilename)) = Trim(LCase(mailItem.Attachments.Item(i).FileName))) Then
                        isSignatureAttachment = (Not _attachmentContentID.StartsWith(mailItem.Attachments.Item(i).FileName) OrElse _attachmentContentID.Equals(mailItem.Attachments.Item(i).FileName)) AndAlso isAttachmentFlag
                    End If

                    If (String.IsNullOrEmpty(_attachmentContentID) OrElse isSignatureAttachment) Then

                        ' The method value separates attachments saved as files (1 and 5) from the
                        ' reference case (6); any other method is not listed.
                        isAttachment = (isAttachmentFlag AndAlso _attachmentMethod = 1)
                        isEmbeddedImage = (isAttachmentFlag AndAlso _attachmentMethod = 5)
                        isReference = (isAttachmentFlag AndAlso _attachmentMethod = 6)

                        If isAttachment OrElse isEmbeddedImage Then
                            ' Each attachment gets its own subfolder named by its index, e.g.
                            ' fileFolderPath 'C:\Temp\Doc\' and i=3 give 'C:\Temp\Doc\3\', so
                            ' attachments with the same file name do not overwrite each other;
                            ' fileFolderPath must end with a separator because the parts are
                            ' concatenated.
                            attachmentFilePath = fileFolderPath & (i).ToString & "\"
                            If Not Directory.Exists(attachmentFilePath) Then
                                Directory.CreateDirectory(attachmentFilePath)
                            End If
                            attachmentFilename = System.IO.Path.GetFileName(mailItem.Attachments(i).FileName)

                            mailItem.Attachments(i).SaveAsFile(attachmentFilePath & attachmentFilename)
                            attachmentExt = System.IO.Path.GetExtension(attachmentFilename)

                            saveDocumentParams.Attachments.Add(New FileDetail With {.Filename = attachmentFilename, .FileExtension = attachmentExt, .FilePath = attachmentFilePath, .FileSize = mailItem.Attachments.Item(i).Size})

                        ElseIf isReference Then
                            ' A method-6 attachment switches to saving the whole mail: the body is
                            ' emptied, earlier attachments are dropped, and a Unicode .msg named
                            ' after the subject, or '(blank)', becomes the only attachment. Exit
                            ' For stops at the first such attachment, and the recorded size is
                            ' that of the attachment, not of the .msg.
                            saveDocumentParams.Data.DocumentBody = New FileDetail
                            saveDocumentParams.Attachments.Clear()

                            If String.IsNullOrEmpty(mailItem.Subject) Then
                                attachmentFilename = "(blank).msg"
                            Else
                                attachmentFilename = Client.Utils.FileUtil.StripInvalidFileNameCharacters(mailItem.Subject()).Trim() & ".msg"
                            End If

                            CType(mailItem, Outlook._MailItem).SaveAs(fileFolderPath & attachmentFilename, Outlook.OlSaveAsType.olMSGUnicode)
                            saveDocumentParams.Attachments.Add(New FileDetail With {.Filename = attachmentFilename, .FileExtension = System.IO.Path.GetExtension(attachmentFilename), .FilePath = fileFolderPath, .FileSize = mailItem.Attachments.Item(i).Size})

                            Exit For
                        End If
                    End If
                Next

                Return True
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Sums the sizes in Data.Attachments and asks the user when a nonzero maximum is
        ''' configured and exceeded. Example: maximum 10 with sizes 6 and 7 totals 13, so the dialog
        ''' opens; Cancel returns False, any other result clears Data.Attachments and sets
        ''' ExcludeAttachments so the save continues without them. checkSize False or a maximum of 0
        ''' skips the check.
        ''' </summary>
        Public Function CheckAttachments(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters,
                                         ByVal checkSize As Boolean, Optional ByVal throwException As Boolean = False) As Boolean Implements IOfficeDocumentHelper.CheckAttachments

            If Not checkSize Then
                Return True
            Else
                Dim totalAttachmentsSize As Integer

                For Each fd As FileDetail In saveDocumentParameters.Data.Attachments
                    totalAttachmentsSize += fd.FileSize
                Next

                If OfficeCore.Setting.MaximumDocumentAttachmentSize <> 0 AndAlso
                        totalAttachmentsSize > OfficeCore.Setting.MaximumDocumentAttachmentSize Then
                    Dim attachmentMsgBox As New EMailAttachmentMsgBox()

                    If OfficeUIHelper.ShowFormDialog(attachmentMsgBox) = DialogResult.Cancel Then
                        If attachmentMsgBox IsNot Nothing Then
                            attachmentMsgBox.Close()
                            attachmentMsgBox.Dispose()
                        End If

                        Return False
                    End If

                    'if the user choose the "option 2" (don't send attachments continue sending without attachments in the mail)
                    saveDocumentParameters.Data.Attachments.Clear()
                    saveDocumentParameters.ExcludeAttachments = True

                    If attachmentMsgBox IsNot Nothing Then
                        attachmentMsgBox.Close()
                        attachmentMsgBox.Dispose()
                    End If

                    Return True
                Else
                    Return True
                End If
            End If

        End Function

        ''' <summary>
        ''' Fills mail metadata into saveDocumentParameters.Data and, unless the copies logic
        ''' already did so, builds the account mapping. A missing active item throws
        ''' ArgumentException; any exception after that returns False instead of propagating.
        ''' </summary>
        Public Function PrepareDocumentData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.PrepareDocumentData
            Dim mailItem As Microsoft.Office.Interop.Outlook.MailItem = uiHelper.GetActiveItem()

            If mailItem Is Nothing Then Throw New ArgumentException("uiHelper must contain a valid ActiveItem")
            Try
                'Subject
                If String.IsNullOrEmpty(saveDocumentParameters.Data.Subject) Then
                    Dim subject As String = mailItem.Subject

                    If String.IsNullOrEmpty(subject) Then
                        saveDocumentParameters.Data.Subject = "(blank)"
                    Else
                        saveDocumentParameters.Data.Subject = subject
                    End If
                End If

                ' A placeholder left from an earlier pass is replaced once the mail has a real
                ' subject; the comparison ignores case.
                If String.Compare(saveDocumentParameters.Data.Subject, "(blank)", True) = 0 AndAlso Not String.IsNullOrEmpty(mailItem.Subject) Then
                    saveDocumentParameters.Data.Subject = mailItem.Subject
                End If

                'MailSubject
                saveDocumentParameters.Data.MailSubject = mailItem.Subject

                'MailFrom(SenderName SMTP Address Current User)
                If mailItem.Sent Then
                    saveDocumentParameters.Data.MailFrom = mailItem.SenderName
                    saveDocumentParameters.Data.MailSentOn = mailItem.SentOn
                Else
                    If Not mailItem Is Nothing Then
                        Try
                            Dim nSpace As Outlook.NameSpace = mailItem.Session
                            saveDocumentParameters.Data.MailFrom = nSpace.CurrentUser.AddressEntry.PropertyAccessor.GetProperty(_schemaPR_SMTP_ADDRESS)
                        Catch ex As Exception
                            If mailItem.SendUsingAccount IsNot Nothing Then
                                saveDocumentParameters.Data.MailFrom = mailItem.SendUsingAccount.DisplayName
                            End If
                        End Try
                    End If
                    'MailSentOn(DateTime.Now)
                    saveDocumentParameters.Data.MailSentOn = DateTime.Now
                End If

                'MailTo
                saveDocumentParameters.Data.MailTo = mailItem.To

                'MailCC
                saveDocumentParameters.Data.MailCC = mailItem.CC

                'MailConversationIndex
                saveDocumentParameters.Data.MailConversationIndex = Microsoft.VisualBasic.Left(mailItem.ConversationIndex, 44)

                'MailOnBehalf
                saveDocumentParameters.Data.MailOnBehalf = mailItem.SentOnBehalfOfName

                ' With several mapped recipients the single account control is hidden in favour of
                ' the known-recipients link; a list of 0 or 1 only hides the link.
                If Not saveDocumentParameters.DocumentDataPreparedBySaveDocumentCopiesLogic Then
                    PrepareAccountMappingData(uiHelper, saveDocumentParameters)

                    If saveDocumentParameters.Data.AccountMappingDataList IsNot Nothing Then
                        If saveDocumentParameters.Data.AccountMappingDataList.Count > 1 Then
                            saveDocumentParameters.ShowAccountControl = False
                            saveDocumentParameters.ShowKnownRecipientsLinkLabel = True
                        Else

                            saveDocumentParameters.ShowKnownRecipientsLinkLabel = False
                        End If
                    End If
                End If

            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Repeats the mapping step of PrepareDocumentData on its own, with the same control flags;
        ''' any exception returns False.
        ''' </summary>
        Public Function RePerformAccountMapping(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.RePerformAccountMapping

            Try
                If Not saveDocumentParameters.DocumentDataPreparedBySaveDocumentCopiesLogic Then
                    PrepareAccountMappingData(uiHelper, saveDocumentParameters)

                    If saveDocumentParameters.Data.AccountMappingDataList IsNot Nothing Then
                        If saveDocumentParameters.Data.AccountMappingDataList.Count > 1 Then
                            saveDocumentParameters.ShowAccountControl = False
                            saveDocumentParameters.ShowKnownRecipientsLinkLabel = True
                        Else
                            saveDocumentParameters.ShowKnownRecipientsLinkLabel = False
                        End If
                    End If
                End If

            Catch ex As Exception
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Writes data into the active item's custom properties through the shared DocumentHelper
        ''' routine.
        ''' </summary>
        Public Function SetDocumentCustomProperties(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.SetDocumentCustomProperties
            Dim ItemCustomProperties As New ItemCustomProperties(uiHelper.GetActiveItem())
            DocumentHelper.SetDocumentCustomProperties(ItemCustomProperties, data)

            Return True
        End Function

        ''' <summary>
        ''' After the save-as form the attachment size limit is enforced with the dialog, without
        ''' throwing.
        ''' </summary>
        Public Function AfterShowSaveAsForm(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.AfterShowSaveAsForm
            Return CheckAttachments(uiHelper, saveDocumentParameters, True, False)
        End Function

        Public Function BeforeShowSaveAsForm(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.BeforeShowSaveAsForm
            Return True
        End Function

        ''' <summary>
        ''' Returns the Props of the incoming or outgoing quick-save template, or Nothing when no
        ''' template is configured or any error occurs.
        ''' </summary>
        Public Function GetQuickSaveTemplate(ByRef uiHelper As OfficeUIHelper) As System.Collections.Generic.Dictionary(Of String, Object) Implements IOfficeDocumentHelper.GetQuickSaveTemplate
            ' Retrieve the QuickSaveTemplate based on the itemtype, i.e. Incoming E-mail or New E-mail
            Try
                Dim mailItem As Outlook.MailItem = uiHelper.GetActiveItem

                ' QuickSaveTemplate doesn't support saveHTML to ExistingDocument at this moment, so don't check it.
                If IsIncomingMailItem(mailItem) Then
                    If OfficeCore.Setting.QuickSaveTemplate(QuickSaveDefaultType.EmailIn) IsNot Nothing Then
                        Return OfficeCore.Setting.QuickSaveTemplate(QuickSaveDefaultType.EmailIn).Props
                    End If
                Else
                    If OfficeCore.Setting.QuickSaveTemplate(QuickSaveDefaultType.EmailOut) IsNot Nothing Then
                        Return OfficeCore.Setting.QuickSaveTemplate(QuickSaveDefaultType.EmailOut).Props
                    End If
                End If

            Catch ex As Exception

            End Try

            Return Nothing
        End Function

        Public Function OpenPhysicalFile(ByVal uiHelper As OfficeUIHelper, ByVal filePath As String) As Boolean Implements IOfficeDocumentHelper.OpenPhysicalFile
            Return False
        End Function

        ''' <summary>
        ''' For a mail marked as saved, opens the stored document in the browser by its GUID and
        ''' HID; when the browser cannot show it, the item's custom properties are reset and saved.
        ''' Errors are shown as messages, and True is returned on every path.
        ''' </summary>
        Public Function ViewDocument(ByRef uiHelper As OfficeUIHelper) As Boolean Implements IOfficeDocumentHelper.ViewDocument
            Try
                If IsSaveToServer(uiHelper) Then
                    Dim documentGuid As String = ""
                    Dim hid As Integer = 0

                    Select Case True
                        Case TypeOf uiHelper.GetActiveItem() Is Outlook.MailItem
                            Dim ItemCustomProperties As New ItemCustomProperties(uiHelper.GetActiveItem())
                            documentGuid = ItemCustomProperties.Item(DocumentCustomProperties.GUID)
                            ' HID is assigned from the property text through implicit conversion
                            ' to Integer.
                            hid = ItemCustomProperties.Item(DocumentCustomProperties.HID)
                            If Not OfficeUIHelper.ShowInWebBrowser(StandardWebBrowser.Document, OfficeCore.Setting.DefaultWebSite(False), documentGuid, hid, uiHelper.OfficeApplicationType) Then
                                ItemCustomProperties.Reset()
                                ItemCustomProperties.Save()
                            End If
                    End Select
                End If
            Catch ex As Exception
                OfficeUIHelper.ShowMessage(ex.Message, OfficeUIHelper.MessageType.Error, False)
            End Try

            Return True
        End Function

        ''' <summary>
        ''' A new mail may be saved only when at least one of To, CC or BCC is filled; a null
        ''' helper, a non-mail item or any error gives False.
        ''' </summary>
        Friend Shared Function IsAllowSaveNewMailItem(ByRef uiHelper As OfficeUIHelper) As Boolean
            Try
                If (Not uiHelper Is Nothing) AndAlso (TypeOf uiHelper.GetActiveItem() Is Outlook.MailItem) Then
                    If (String.IsNullOrEmpty(uiHelper.GetActiveItem.To) AndAlso
                        String.IsNullOrEmpty(uiHelper.GetActiveItem.CC) AndAlso
                        String.IsNullOrEmpty(uiHelper.GetActiveItem.BCC)) Then
                        Return False
                    End If

                    Return True
                End If
            Catch ex As Exception
                Return False
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Shared form of IsSaveToServer that takes the item directly; non-mail items, an empty
        ''' property and conversion errors all give False.
        ''' </summary>
        Public Shared Function IsSavedToServer(ByVal activeItem As Object) As Boolean
            Try
                Select Case True
                    Case TypeOf activeItem Is Outlook.MailItem
                        Dim ItemCustomProperties As New ItemCustomProperties(activeItem)
                        If String.IsNullOrEmpty(ItemCustomProperties.Item(DocumentCustomProperties.SavedToSynergy)) Then
                            Return False
                        Else
                            Return CBool(ItemCustomProperties.Item(DocumentCustomProperties.SavedToSynergy))
                        End If
                    Case Else
                        Return False
                End Select
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' True when the explorer's current folder has the same name as the default Outbox. Only
        ''' names are compared, so any folder sharing that name also counts; lookup errors give
        ''' False, while a null helper or a non-mail application throws before the lookup.
        ''' </summary>
        Public Shared Function IsOutboxItem(ByRef uiHelper As OfficeUIHelper) As Boolean
            If uiHelper Is Nothing Then
                Throw New ArgumentNullException("uiHelper")
            ElseIf uiHelper.OfficeApplicationType <> OfficeApplicationType.OutlookMail Then
                Throw New ArgumentOutOfRangeException("uiHelper must be of type OutlookMail")
            End If

            Dim activeMailBox As String
            Dim outboxFolder As Outlook.Folder
            Dim isOutboxMailItem As Boolean

            Dim nSpace As Outlook.NameSpace
            Try
                activeMailBox = uiHelper.GetActiveApplication.ActiveExplorer.CurrentFolder.Name
                nSpace = uiHelper.GetActiveApplication.GetNamespace("MAPI")
                outboxFolder = nSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
                isOutboxMailItem = activeMailBox.Equals(outboxFolder.Name)
            Catch ex As Exception
                isOutboxMailItem = False
            Finally
                nSpace = Nothing
                outboxFolder = Nothing
            End Try

            Return isOutboxMailItem
        End Function

        ''' <summary>
        ''' True when the explorer's current folder has the same name as the default Junk folder;
        ''' like IsOutboxItem it compares names only, gives False on lookup errors and throws for a
        ''' null or non-mail helper.
        ''' </summary>
        Public Shared Function IsJunkMailItem(ByRef uiHelper As OfficeUIHelper) As Boolean
            If uiHelper Is Nothing Then
                Throw New ArgumentNullException("uiHelper")
            ElseIf uiHelper.OfficeApplicationType <> OfficeApplicationType.OutlookMail Then
                Throw New ArgumentOutOfRangeException("uiHelper must be of type OutlookMail")
            End If

            Dim activeMailBox As String
            Dim junkFolder As Outlook.Folder
            Dim isJunkItem As Boolean

            Dim nSpace As Outlook.NameSpace
            Try
                activeMailBox = uiHelper.GetActiveApplication.ActiveExplorer.CurrentFolder.Name
                nSpace = uiHelper.GetActiveApplication.GetNamespace("MAPI")
                junkFolder = nSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderJunk)
                isJunkItem = activeMailBox.Equals(junkFolder.Name)
            Catch ex As Exception
                isJunkItem = False
            Finally
                nSpace = Nothing
                junkFolder = Nothing
            End Try

            Return isJunkItem
        End Function

        ''' <summary>
        ''' Rejects the Junk and Outbox folders; both checks throw for a null or non-mail helper, so
        ''' this does too.
        ''' </summary>
        Public Shared Function IsValidFolder(ByVal uiHelper As OfficeUIHelper) As Boolean
            If (IsJunkMailItem(uiHelper) OrElse
                IsOutboxItem(uiHelper)) Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Incoming means sent, with a sender name that differs, ignoring case, from the current
        ''' user's name. Example: mail sent by the current user is outgoing even though Sent is
        ''' True, an unsent draft is outgoing, and errors give False.
        ''' </summary>
        Friend Shared Function IsIncomingMailItem(ByVal mailItem As Outlook.MailItem) As Boolean
            Try
                If Not mailItem Is Nothing Then
                    Dim nSpace As Outlook.NameSpace = mailItem.Session

                    Return TypeOf mailItem Is Outlook.MailItem AndAlso
                           mailItem.Sent AndAlso
                           Not String.IsNullOrEmpty(mailItem.SenderName) AndAlso
                           (StrComp(mailItem.SenderName, nSpace.CurrentUser.Name.ToString, CompareMethod.Text) <> 0)
                End If
            Catch ex As Exception
                Return False
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Decides whether a recipient belongs to the local directory domain and fills
        ''' recipientEmailAddress and recipientEmailDisplayName on the way. The user account and
        ''' mail domain come from the address: for an SMTP address, the part before @ and the domain
        ''' label before its first dot; otherwise the directory's own domain and the account
        ''' property or a /CN= match. The account is then looked up in Active Directory, with
        ''' results cached per account.
        ''' </summary>
        Friend Shared Function IsInternal(ByRef uiHelper As OfficeUIHelper, ByVal recipient As Outlook.Recipient, ByRef recipientEmailAddress As String, ByRef recipientEmailDisplayName As String) As Boolean
            Dim isInternalRecipient As Boolean = False
            Dim userAccount As String
            Dim mailAddress As String
            Dim mailAccount As String
            Dim domain As String
            Dim local As String
            Dim result As SearchResult
            Dim recipientAdress() As String
            Dim searcher As DirectorySearcher = Nothing
            Dim de As DirectoryEntry = Nothing

            ' Created lazily and Shared, so lookups keyed by user account persist across calls and
            ' instances.
            If inquireActiveDirectoryUserList Is Nothing Then
                inquireActiveDirectoryUserList = New Specialized.HybridDictionary
            End If

            Try
                searcher = New DirectorySearcher()
                _outlookPropertyAccessor = recipient.AddressEntry.PropertyAccessor
                mailAddress = _outlookPropertyAccessor.GetProperty(_schemaPR_EMAILADDRESS)
                userAccount = String.Empty
                mailAccount = String.Empty
                Try
                    ' The domain is the DC value of the default search root; when the directory
                    ' cannot be reached it stays empty.
                    local = searcher.SearchRoot.Path
                    de = New DirectoryEntry(local)
                    domain = de.Properties("DC").Value
                Catch ex As Exception
                    domain = String.Empty
                End Try

                If mailAddress.Contains("@") Then
                    If StringUtil.CheckEmailAddress(mailAddress) Then
                        recipientAdress = mailAddress.Split(CChar("@"))
                        userAccount = recipientAdress(0)
                        ' Example: a domain part of 'sales.example' gives mailAccount 'sales',
                        ' which is later compared with the directory's DC value.
                        mailAccount = Left(recipientAdress(1), recipientAdress(1).IndexOf("."))
                    End If
                Else
                    ' An Exchange address belongs to the directory's own domain.
                    mailAccount = domain
                    ' The account property gives the user account; when it cannot be read, the
                    ' third group of the first /CN= match in the address is used.
                    Try
                        userAccount = _outlookPropertyAccessor.GetProperty(_schemaPR_ACCOUNT)
                    Catch ex As Exception
                        ' Exception[Parse Error. at Regex expression]
                        ' Example Address:
                        ' .CN=CONTOSO/OU=MyExchageSite/CN=databases>/CN=Accounts/CN=accountName
                        Dim pattern As String = "(/CN)(={1})([^\bRECIPIENTS\b]\w+\d)"
                        If Regex.IsMatch(mailAddress, pattern, RegexOptions.IgnoreCase Or RegexOptions.Multiline) Then
                            Dim m As Match
                            For Each m In Regex.Matches(mailAddress, pattern, RegexOptions.IgnoreCase Or RegexOptions.Multiline)
                                userAccount = m.Groups.Item(3).Value
                                Exit For
                            Next
                        End If
                    End Try
                End If
                ' Nothing further is resolved when no account was found, so the outputs stay as
                ' passed in and the result is False.
                If Not String.IsNullOrEmpty(userAccount) Then
                    ' A cached entry avoids a directory round trip; a cached Nothing means an
                    ' earlier search found no match.
                    If inquireActiveDirectoryUserList.Contains(userAccount) Then
                        result = inquireActiveDirectoryUserList.Item(userAccount)
                    Else
                        ' The directory is queried only for accounts in the local domain; other
                        ' addresses leave result as Nothing.
                        If Not String.IsNullOrEmpty(domain) AndAlso mailAccount = domain Then
                            With searcher
                                ' The account is escaped before it is placed in the LDAP filter,
                                ' so characters such as '*' or ')' match literally.
                                .Filter = String.Format("(&(objectCategory=person)(sAMAccountName={0}))", EscapeLdapFilterValue(userAccount))
                                .SearchScope = SearchScope.Subtree
                                .PropertiesToLoad.Add("cn")
                                .PropertiesToLoad.Add("mail")
                                .PropertiesToLoad.Add("displayName")
                                .PropertyNamesOnly = False
                                .Sort.Direction = SortDirection.Ascending
                                .Sort.PropertyName = "cn"
                            End With
                            result = searcher.FindOne()
                        End If
                    End If

                    ' Internal when the directory returned an entry, or when there is none but the
                    ' mail domain equals the directory domain ignoring case. Because non-SMTP
                    ' addresses set mailAccount to domain, such an address with a found account
                    ' counts as internal, even when both are empty.
                    If result IsNot Nothing OrElse
                       (result Is Nothing AndAlso StrComp(mailAccount, domain, CompareMethod.Text) = 0) Then
                        isInternalRecipient = True
                        If result IsNot Nothing AndAlso
                           result.Properties.Count > 0 Then
                            ' Directory mail and displayName, when present, override the outputs.
                            If result.Properties.Contains("mail") Then
                                recipientEmailAddress = CStr(result.Properties("mail")(0))
                            End If

                            If result.Properties.Contains("displayName") Then
                                recipientEmailDisplayName = CStr(result.Properties("displayName")(0))
                            End If
                        End If
                    End If

                    ' For an Exchange entry without a valid e-mail yet, the SMTP address property
                    ' is tried; a failure is ignored and the raw address is used below.
                    If recipient.AddressEntry.Type = "EX" AndAlso
                       Not StringUtil.CheckEmailAddress(recipientEmailAddress) Then
                        Try
                            recipientEmailAddress = _outlookPropertyAccessor.GetProperty(_schemaPR_SMTP_ADDRESS)
                        Catch ex As Exception

                        End Try
                    End If

                    If String.IsNullOrEmpty(recipientEmailAddress) Then
                        recipientEmailAddress = mailAddress
                    End If

                    ' The display name falls back to the display-name property, then to the raw
                    ' address.
                    If String.IsNullOrEmpty(recipientEmailDisplayName) Then
                        Try
                            recipientEmailDisplayName = _outlookPropertyAccessor.GetProperty(_schemaPR_DISPLAY_NAME)
                        Catch ex As Exception
                            recipientEmailDisplayName = mailAddress
                        End Try
                    End If

                    ' The result is cached even when Nothing, so a search that found nothing is
                    ' not repeated.
                    If Not inquireActiveDirectoryUserList.Contains(userAccount) Then
                        inquireActiveDirectoryUserList.Add(userAccount, result)
                    End If
                End If

                ' Any exception yields False; the searcher and directory entry are disposed in
                ' Finally in every case.
                Return isInternalRecipient
            Catch ex As Exception
                Return False
            Finally
                If searcher IsNot Nothing Then searcher.Dispose()
                If de IsNot Nothing Then de.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Escapes LDAP filter special characters as backslash hex codes. The backslash is replaced
        ''' first so the backslashes added by later replacements are not escaped again; e.g. 'a*b'
        ''' becomes 'a\2ab'. Nothing is returned unchanged.
        ''' </summary>
        Private Shared Function EscapeLdapFilterValue(ByVal value As String) As String
            If value Is Nothing Then Return value
            Return value.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
        End Function

        Friend Shared Sub BuildInternalAddressesList(ByRef uiHelper As OfficeUIHelper)
            'function builds a list of internal Address Entries from the list of Address Lists
            'because ContainsTable.Resolve throws a COM exception for Internal addresses

            Try
                ' Runs only while the Shared list is still Nothing, so the list is filled once per
                ' process; addresses are stored upper-cased and without duplicates.
                Dim outLookApp As Outlook.Application = uiHelper.GetActiveApplication
                Dim addrList As Outlook.AddressList
                Dim addrEntry As Outlook.AddressEntry

                addrList = outLookApp.Session.GetGlobalAddressList()

                If Not addrList Is Nothing AndAlso _globalAddressList Is Nothing Then
                    _globalAddressList = New List(Of String)
                    For Each addrEntry In addrList.AddressEntries
                        If Not _globalAddressList.Contains(addrEntry.Address.ToUpper) Then
                            _globalAddressList.Add(addrEntry.Address.ToUpper)
                        End If
                    Next
                End If

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Saves each attachment that has a content ID into fileFolderPath and rewrites its 'cid:'
        ''' reference in the HTML body to the saved file name, ignoring case. Example: content ID
        ''' 'img1' with the embedded flag is saved as fileFolderPath &amp; 'img1', and every
        ''' 'cid:img1' in the body becomes 'img1'.
        ''' </summary>
        Friend Shared Sub GenerateMailItemHtmlDocumentBodyImages(ByVal uiHelper As OfficeUIHelper, ByVal mailItem As Outlook.MailItem, ByVal fileFolderPath As String, ByRef mailItemHTMLBody As String)
            Try
                ' MailItem has been saved before uploading HTML file.
                If mailItem.Saved = False Then
                    mailItem.Save()
                End If

                Dim isEmbeddedImage As Boolean

                For i = 1 To mailItem.Attachments.Count

                    _outlookPropertyAccessor = mailItem.Attachments.Item(i).PropertyAccessor

                    Try
                        _attachmentContentID = _outlookPropertyAccessor.GetProperty(_schemaPR_ATTACH_CONTENT_ID)
                    Catch ex As Exception
                        _attachmentContentID = String.Empty
                    End Try
                    Try
                        _attachmentFlag = _outlookPropertyAccessor.GetProperty(_schemaPR_ATTACH_FLAGS)
                    Catch ex As Exception
                        If String.IsNullOrEmpty(_attachmentContentID) Then
                            _attachmentFlag = String.Empty
                        Else
                            _attachmentFlag = OutlookAttachmentTypes.EmbeddedImage
                        End If
                    End Try

                    ' Any attachment with a content ID is handled here, whatever its flag.
                    isEmbeddedImage = Not String.IsNullOrEmpty(_attachmentContentID)

                    If (isEmbeddedImage) Then
                        If Not (String.IsNullOrEmpty(_attachmentContentID)) AndAlso _attachmentFlag = OutlookAttachmentTypes.EmbeddedImage Then
                            _attachmentFilename = _attachmentContentID
                        Else
                            _attachmentFilename = _outlookPropertyAccessor.GetProperty(_schemaPR_ATTACH_FILENAME)
                        End If
                        ' Reduced to a bare file name, so any directory part in the stored name is
                        ' dropped before it is joined to fileFolderPath.
                        _attachmentFilename = System.IO.Path.GetFileName(_attachmentFilename)

                        ' An existing read-only copy is made writable before SaveAsFile overwrites
                        ' it; this happens only when the current folder is neither Junk nor
                        ' Outbox.
                        If (IsValidFolder(uiHelper)) AndAlso
                            System.IO.File.Exists(fileFolderPath & _attachmentFilename) AndAlso
                            ((System.IO.File.GetAttributes(fileFolderPath & _attachmentFilename) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                            System.IO.File.SetAttributes(fileFolderPath & _attachmentFilename, FileAttributes.Normal)
                        End If
                        mailItem.Attachments.Item(i).SaveAsFile(fileFolderPath & _attachmentFilename)
                        ' The prefix limits the replacement to 'cid:' references, leaving other
                        ' occurrences of the ID in the body untouched.
                        _attachmentContentID = "cid:" & _attachmentContentID
                        mailItemHTMLBody = Replace(mailItemHTMLBody, _attachmentContentID, _attachmentFilename, 1, -1, CompareMethod.Text)
                    End If
                Next
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Returns the first recipient that is not an Exchange (EX) entry, or the very first
        ''' recipient when includeInternalEmailAddress is True; Nothing when none qualifies.
        ''' </summary>
        Friend Shared Function GetMailItemFirstRecipient(ByVal mailItem As Outlook.MailItem, Optional ByVal includeInternalEmailAddress As Boolean = False) As Outlook.Recipient
            Try
                For Each recipient As Outlook.Recipient In mailItem.Recipients
                    If recipient.AddressEntry.Type = "EX" Then
                        If includeInternalEmailAddress Then
                            Return recipient
                        Else
                            Continue For
                        End If
                    End If
                    Return recipient
                Next
            Catch ex As Exception
                Throw ex
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' The sender is taken as the first recipient of a reply built from the mail, because a
        ''' reply is addressed to the sender; Nothing when the reply has no recipients.
        ''' </summary>
        Friend Shared Function GetMailItemSender(ByVal mailItem As Outlook.MailItem, Optional ByVal IncludeExchange As Boolean = True) As Outlook.Recipient
            Try
                For Each recipient As Outlook.Recipient In mailItem.Reply.Recipients
                    Return recipient
                Next
            Catch ex As Exception
                Throw ex
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Lets the user pick a stored document after logging in, downloads each of its non-empty
        ''' attachments to the temporary save folder, attaches them to Mail, then deletes the files
        ''' and the folder. Returns quietly on a null mail, a failed login, a cancelled dialog, an
        ''' empty ID or no attachments; other errors are shown in a message box.
        ''' </summary>
        Public Shared Sub AddAttachment(ByVal uiHelper As OfficeUIHelper, ByVal Mail As Outlook.MailItem)

            If IsNothing(Mail) Then
                Return
            End If

            If DocumentHelper.DoLogIn(uiHelper) = False Then
                Return
            End If


            Dim addform As New AddAttachments()
            Dim documentID As Guid = Guid.Empty

            If OfficeUIHelper.ShowFormDialog(addform) = DialogResult.OK Then
                If Not String.IsNullOrEmpty(addform.Value.ID) Then
                    documentID = New Guid(addform.Value.ID)

                    Try
                        Dim dal As New DocumentAttachmentDataLayer()
                        Dim documentAttachments As List(Of Guid) = dal.GetDocumentAttachments(documentID, addform.Value.Code)
                        Dim savedFiles As New List(Of String)

                        ' Returning here leaves the temporary folder untouched, since its path is
                        ' fetched only afterwards.
                        If (documentAttachments.Count = 0) Then
                            Return
                        End If

                        Dim TempSaveFolder As String = OfficeCore.GetDocumentTemporarySavePath()
                        Dim attachmentDetail As FileDetail

                        Try
                            For Each attachmentID As Guid In documentAttachments
                                attachmentDetail = dal.Retrieve(attachmentID)
                                If attachmentDetail.Data.Length > 0 Then
                                    attachmentDetail.FilePath = Path.Combine(TempSaveFolder, attachmentDetail.Filename)
                                    File.WriteAllBytes(attachmentDetail.FilePath, attachmentDetail.Data)
                                    savedFiles.Add(attachmentDetail.FilePath)
                                    ' Missing.Value leaves Outlook's optional Add arguments at
                                    ' their defaults.
                                    Mail.Attachments.Add(attachmentDetail.FilePath, Missing.Value, Missing.Value, Missing.Value)
                                End If
                            Next
                        Finally
                            For Each savedFile As String In savedFiles
                                File.Delete(savedFile)
                            Next
                            Directory.Delete(TempSaveFolder)
                        End Try
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            End If

        End Sub

        ''' <summary>
        ''' Builds _contactPersonList of contacts mapped from external participants: the sender for
        ''' incoming mail, every recipient with distribution lists expanded otherwise. When exactly
        ''' one contact is mapped, its account, contact and opportunity fields are copied into Data.
        ''' When automatic mapping is off the list is cleared and Data is left alone.
        ''' </summary>
        Friend Sub PrepareAccountMappingData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters)
            Try
                If Not saveDocumentParameters.AutomaticallyMapAccounts Then
                    _contactPersonList = Nothing
                    Return
                End If

                If saveDocumentParameters.Data.TypeDefinition IsNot Nothing AndAlso
                         saveDocumentParameters.Data.TypeDefinition.UseAccount Then
                    Dim mailItem As Outlook.MailItem = uiHelper.GetActiveItem
                    Dim mappedContactPerson As ContactPersonData = Nothing
                    Dim recipientEmailAddress As String = String.Empty
                    Dim recipientEmailDisplayName As String = String.Empty

                    _contactPersonList = New List(Of ContactPersonData)

                    If IsIncomingMailItem(mailItem) Then
                        Dim recipient As Outlook.Recipient = GetMailItemSender(mailItem)

                        ' Internal senders are not mapped; IsInternal also resolves the address
                        ' and display name passed on to the lookup.
                        If Not IsInternal(uiHelper, recipient, recipientEmailAddress, recipientEmailDisplayName) Then
                            mappedContactPerson = GetMappedAccountContactPersonData(uiHelper, saveDocumentParameters, recipientEmailAddress, recipientEmailDisplayName, recipient.Address)

                            If mappedContactPerson IsNot Nothing Then
                                _contactPersonList.Add(mappedContactPerson)
                            End If
                        End If
                    Else
                        Dim nSpace As Outlook.NameSpace = mailItem.Session
                        Dim recipientList As New List(Of Outlook.Recipient)
                        Dim recipientAddress As Outlook.Recipient
                        Dim addressEntry As Outlook.AddressEntry

                        For Each recipient As Outlook.Recipient In mailItem.Recipients
                            ' Users are taken as they are, distribution lists are expanded one
                            ' level into their members, and forum entries are resolved through
                            ' their ID; other display types are skipped.
                            Select Case recipient.AddressEntry.DisplayType
                                Case Microsoft.Office.Interop.Outlook.OlDisplayType.olUser
                                    recipientList.Add(recipient)

                                Case _
                                     Microsoft.Office.Interop.Outlook.OlDisplayType.olDistList, Microsoft.Office.Interop.Outlook.OlDisplayType.olPrivateDistList
                                    For Each addressEntry In recipient.AddressEntry.Members
                                        recipientAddress = nSpace.GetRecipientFromID(addressEntry.ID)
                                        recipientList.Add(recipientAddress)
                                    Next

                                Case _
                                        Microsoft.Office.Interop.Outlook.OlDisplayType.olForum
                                    recipientAddress = nSpace.GetRecipientFromID(recipient.AddressEntry.ID)
                                    recipientList.Add(recipientAddress)
                            End Select
                        Next

                        For Each recipient In recipientList
                            ' Reset for each recipient because IsInternal assigns the outputs only
                            ' when it finds values.
                            recipientEmailAddress = String.Empty
                            recipientEmailDisplayName = String.Empty

                            If Not IsInternal(uiHelper, recipient, recipientEmailAddress, recipientEmailDisplayName) Then
                                mappedContactPerson = GetMappedAccountContactPersonData(uiHelper, saveDocumentParameters, recipientEmailAddress, recipientEmailDisplayName, recipient.Address)

                                If mappedContactPerson IsNot Nothing Then
                                    _contactPersonList.Add(mappedContactPerson)
                                End If
                            End If
                        Next
                    End If

                    If _contactPersonList IsNot Nothing Then
                        ' With several contacts nothing is prefilled; PrepareDocumentData then
                        ' switches to the known-recipients view.
                        If _contactPersonList.Count = 1 Then
                            With saveDocumentParameters.Data
                                .AccountContactID = _contactPersonList.Item(0).ID
                                .AccountContactFullName = _contactPersonList.Item(0).FullName
                                .AccountContactEmail = _contactPersonList.Item(0).EmailAddress
                                .AccountCode = _contactPersonList.Item(0).AccountCode
                                .AccountID = _contactPersonList.Item(0).AccountID
                                .AccountName = _contactPersonList.Item(0).AccountName
                                .OpportunityID = _contactPersonList.Item(0).AccountOpportunityID
                                .OpportunityCode = _contactPersonList.Item(0).AccountOpportunityCode
                                .OpportunityDescription = _contactPersonList.Item(0).AccountOpportunityDescription
                            End With
                        End If

                        ' Assigned even when empty, so a list left in Data from an earlier pass is
                        ' replaced.
                        saveDocumentParameters.Data.AccountMappingDataList = _contactPersonList
                    End If
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Looks up the contact person by the recipient's raw address and adjusts its account and
        ''' opportunity before returning it. On SaveAs, with the copies logic or a single mapped
        ''' recipient shown in the account control, user edits to the account or contact replace the
        ''' stored values when automatic mapping is off. The stored e-mail and display name are
        ''' finally replaced by the resolved recipient values; any error returns Nothing.
        ''' </summary>
        Friend Function GetMappedAccountContactPersonData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters, ByVal recipientEmailAddress As String, ByVal recipientEmailDisplayName As String, ByVal emailAddress As String) As ContactPersonData
            Dim intOpportunityID As Integer
            Dim boolAccountDirty As Boolean
            Dim boolAccountContactDirty As Boolean

            Try
                Dim contactPerson As ContactPersonData = Nothing
                Dim opportunity As AccountOpportunityData = Nothing

                contactPerson = ContactPersonBusinessLayer.RetrieveContactPersonByEmail(emailAddress)

                If (contactPerson IsNot Nothing) Then

                    If saveDocumentParameters.SaveMethod = SaveMethod.SaveAs Then
                        If (saveDocumentParameters.DocumentDataPreparedBySaveDocumentCopiesLogic OrElse
                         (saveDocumentParameters.ShowAccountControl AndAlso saveDocumentParameters.Data.AccountMappingDataList.Count = 1)) Then
                            With contactPerson
                                'if user is changed the AccountCode while saving document, we need save the Account information in Document Property instead of ContactPerson.
                                boolAccountDirty = saveDocumentParameters.Data.MetadataProperties.Item("AccountID").IsDirty
                                If (boolAccountDirty AndAlso Not saveDocumentParameters.AutomaticallyMapAccounts) Then
                                    .AccountName = saveDocumentParameters.Data.AccountName
                                    .AccountID = saveDocumentParameters.Data.AccountID
                                    .AccountCode = saveDocumentParameters.Data.AccountCode
                                End If

                                'if user is selecting a new Recipient in AccountControl, we need save that in Document Property instead of ContactPerson.
                                boolAccountContactDirty = saveDocumentParameters.Data.MetadataProperties.Item("AccountContactID").IsDirty
                                If (boolAccountDirty OrElse boolAccountContactDirty) Then
                                    If Not saveDocumentParameters.AutomaticallyMapAccounts Then
                                        .ID = saveDocumentParameters.Data.AccountContactID
                                        .FullName = saveDocumentParameters.Data.AccountContactFullName
                                        .EmailAddress = saveDocumentParameters.Data.AccountContactEmail
                                    End If
                                End If
                            End With
                        End If
                    End If
                    'Note: OpportunityID is reset if Account Code was modified.
                    intOpportunityID = saveDocumentParameters.Data.OpportunityID
                    If (intOpportunityID > 0) Then
                        contactPerson.AccountOpportunityID = saveDocumentParameters.Data.OpportunityID
                        contactPerson.AccountOpportunityCode = saveDocumentParameters.Data.OpportunityCode
                        contactPerson.AccountOpportunityDescription = saveDocumentParameters.Data.OpportunityDescription

                        If contactPerson.AccountID <> Guid.Empty Then
                            opportunity = BrimeDor.Office.OfficeModel.AccountOpportunityModel.AccountOpportunityBusinessLayer.RetrieveAccountOpportunityById(intOpportunityID)
                            If (opportunity IsNot Nothing) Then
                                If (opportunity.AccountID.Equals(contactPerson.AccountID)) Then
                                    contactPerson.AccountOpportunityID = saveDocumentParameters.Data.OpportunityID
                                    contactPerson.AccountOpportunityCode = opportunity.Code
                                    contactPerson.AccountOpportunityDescription = opportunity.Description
                                Else
                                    contactPerson.AccountOpportunityID = 0
                                    contactPerson.AccountOpportunityCode = String.Empty
                                    contactPerson.AccountOpportunityDescription = String.Empty
                                End If
                            End If
                        End If
                    End If
                End If

                ' Applied whether or not the SaveAs branch ran, so the returned contact carries
                ' the resolved address rather than the one stored with the contact.
                If (contactPerson IsNot Nothing) Then
                    contactPerson.EmailAddress = recipientEmailAddress
                    contactPerson.EmailDisplayName = recipientEmailDisplayName
                End If

                Return contactPerson
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Consumes one contact per call: the first one fills the save data when the type uses
        ''' accounts, the copies flags are set so later preparation skips rebuilding the mapping,
        ''' and the contact is removed. The removal inside For Each is followed at once by Exit For,
        ''' so the enumerator is never advanced over the changed list.
        ''' </summary>
        Friend Sub PerformAccountMapping(ByRef saveDocumentParameters As SaveDocumentParameters)
            Dim contactPerson As ContactPersonData

            Try
                ' With automatic mapping off the list is cleared, so isSaveNextDocumentCopy
                ' becomes False.
                If Not saveDocumentParameters.AutomaticallyMapAccounts Then
                    _contactPersonList = Nothing
                    Return
                End If

                If _contactPersonList IsNot Nothing Then

                    If saveDocumentParameters.Data.TypeDefinition IsNot Nothing AndAlso
                        saveDocumentParameters.Data.TypeDefinition.UseAccount = DocumentData.AccountModes.None Then
                        _contactPersonList.Clear()
                        Return
                    End If

                    For Each contactPerson In _contactPersonList
                        If saveDocumentParameters.Data.TypeDefinition IsNot Nothing AndAlso
                       saveDocumentParameters.Data.TypeDefinition.UseAccount Then

                            FillDocumentDataWithContactPersonData(contactPerson, saveDocumentParameters)

                        End If
                        saveDocumentParameters.DocumentDataPreparedBySaveDocumentCopiesLogic = True
                        saveDocumentParameters.ShowAccountControl = True
                        saveDocumentParameters.ShowKnownRecipientsLinkLabel = False
                        _contactPersonList.Remove(contactPerson)
                        Exit For
                    Next
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Copies non-empty contact values onto Data, leaving existing values wherever the contact
        ''' has none. An opportunity above 0 is copied; otherwise, when the type's opportunity usage
        ''' is Mandatory or Optional, the opportunity fields are cleared and its metadata marked as
        ''' nothing, and for any other usage they are left as they were.
        ''' </summary>
        Friend Sub FillDocumentDataWithContactPersonData(ByVal contactPersonData As ContactPersonData, ByRef saveDocumentParameters As SaveDocumentParameters)
            Try
                If Not contactPersonData Is Nothing AndAlso
                Not saveDocumentParameters.Data Is Nothing Then

                    If Not String.IsNullOrEmpty(contactPersonData.AccountName) Then
                        saveDocumentParameters.Data.AccountName = contactPersonData.AccountName
                    End If
                    If Not (contactPersonData.AccountID = Guid.Empty) Then
                        saveDocumentParameters.Data.AccountID = contactPersonData.AccountID
                    End If
                    If contactPersonData.AccountOpportunityID > 0 Then
                        saveDocumentParameters.Data.OpportunityID = contactPersonData.AccountOpportunityID
                        saveDocumentParameters.Data.OpportunityCode = contactPersonData.AccountOpportunityCode
                        saveDocumentParameters.Data.OpportunityDescription = contactPersonData.AccountOpportunityDescription
                    Else
                        If Not saveDocumentParameters.Data.TypeDefinition Is Nothing Then
                            Select Case saveDocumentParameters.Data.TypeDefinition.UseOpportunity
                                Case DocumentData.UsageModes.Mandatory
                                    saveDocumentParameters.Data.OpportunityID = 0
                                    saveDocumentParameters.Data.OpportunityDescription = String.Empty
                                    saveDocumentParameters.Data.OpportunityCode = String.Empty
                                    saveDocumentParameters.Data.MetadataProperties.Item("OpportunityID").IsNothing = True

                                Case DocumentData.UsageModes.Optional
                                    saveDocumentParameters.Data.OpportunityID = 0
                                    saveDocumentParameters.Data.OpportunityDescription = String.Empty
                                    saveDocumentParameters.Data.OpportunityCode = String.Empty
                                    saveDocumentParameters.Data.MetadataProperties.Item("OpportunityID").IsNothing = True
                            End Select
                        End If
                    End If

                    If Not (String.IsNullOrEmpty(contactPersonData.AccountCode)) Then
                        saveDocumentParameters.Data.AccountCode = contactPersonData.AccountCode
                    End If
                    If (contactPersonData.ID <> Guid.Empty) Then
                        saveDocumentParameters.Data.AccountContactID = contactPersonData.ID
                    End If
                    If Not String.IsNullOrEmpty(contactPersonData.FullName) Then
                        saveDocumentParameters.Data.AccountContactFullName = contactPersonData.FullName
                    End If
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class

End Namespace
