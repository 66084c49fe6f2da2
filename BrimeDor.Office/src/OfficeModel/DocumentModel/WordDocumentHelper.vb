' Implements the Word side of the document-saving interface and runs Word mail merge against
' server data. The save methods write the active document to disk, derive its subject and check
' its attachment size, while the shared mail-merge methods build a data source from a server
' search and run the merge. State passes between calls through slots of the OfficeUIHelper indexed
' by the DataFields positions: 0 holds the DocumentData, 1 the data-source path, 2 the flag that a
' merge is being saved to the server, and 3 the chosen group. While slot 2 is set,
' PrepareSaveDocumentCopiesData merges every record into its own file and queues it, and each
' PerformSaveDocumentCopiesLogic call moves one queued copy into the save parameters until
' isSaveNextDocumentCopy turns False. Merge fields are matched to server lookups through the
' shared MergeFieldsList, which is loaded from the application cache.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.OfficeModel.DocumentModel.Interfaces
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Exceptions
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.OfficeModel.MailMergeModel.Data
Imports BrimeDor.Office.Client.Utils
Imports System.Linq
Imports Microsoft.Office.Interop.Word
Imports BrimeDor.Office.OfficeModel.MailMergeModel

Namespace OfficeModel.DocumentModel
    Partial Public Class WordDocumentHelper
        Implements IOfficeDocumentHelper

#Region "Declarations"
        ''' <summary>
        ''' The position of each member is the slot index used with uiHelper(By.Index, n):
        ''' DocumentData 0, MailMergeDataSource 1, MailMergeSendToGALNENIX 2, MailMergeGroup 3.
        ''' Several methods use the literals 2 and 3, so reordering the members changes which slots
        ''' those methods read.
        ''' </summary>
        Public Enum DataFields
            DocumentData
            MailMergeDataSource
            MailMergeSendToGALNENIX
            MailMergeGroup
        End Enum

        ''' <summary>
        ''' Values start at 1 and are matched in MailMergePerformMailMerge, where SendToSynergy is
        ''' the only member that saves the document instead of running Word's merge.
        ''' </summary>
        Public Enum MailMergeDestination
            SendToEmail = 1
            SendToNewDocument = 2
            SendToPrinter = 3
            SendToSynergy = 4
        End Enum

        ''' <summary>
        ''' CRM (0) selects the CRM_/BACO_CRM_ fields and the company key column, and HRM (1)
        ''' selects the HR_/BACO_HR_ fields and the resource key column. The value is stored in slot
        ''' 3 and read back by later commands.
        ''' </summary>
        Public Enum MailMergeGroups
            CRM
            HRM
        End Enum

        Private _documentDataList As Dictionary(Of Document, DocumentData) = New Dictionary(Of Document, DocumentData)
        ''' <summary>
        ''' Queue of merged copies keyed by record number (a boxed Integer). PrepareMailMergeData
        ''' fills it, and each MapMailMergeDataIntoDocumentData call removes one entry.
        ''' </summary>
        Private _mailMergeDocumentDictionary As Dictionary(Of Object, FileDetail)
        ''' <summary>
        ''' Shared by every instance, and each constructor call empties it, so the next read of
        ''' MergeFieldsList reloads it from the cache.
        ''' </summary>
        Private Shared _mergeFieldsList As List(Of FieldRecord)
        ''' <summary>
        ''' These prefixes assign a merge field to a group. The tag checks compare them
        ''' case-sensitively, while MailMergeGetFieldsAndRequestCode compares them after
        ''' upper-casing the tag.
        ''' </summary>
        Public Const CRM_PREFIX As String = "CRM_"
        Public Const BACO_CRM_PREFIX As String = "BACO_CRM_"
        Public Const HR_PREFIX As String = "HR_"
        Public Const BACO_HR_PREFIX As String = "BACO_HR_"
        ''' <summary>
        ''' Sentinel returned by MailMergeParseXml when a row can't be read;
        ''' MailMergeSelectTargetGroup leaves such rows out of the data source.
        ''' </summary>
        Private Const PARSE_XML_ERROR As String = "<<ERROR>>"
        Private Application As Object
        Private StatusBar As Object
#End Region

        ''' <summary>
        ''' Loaded lazily: whenever the list is Nothing or empty it is rebuilt from the
        ''' "AllMailMergeFields" cache entry. An empty cache therefore leaves it empty, and the next
        ''' read tries again.
        ''' </summary>
        Public Shared Property MergeFieldsList() As List(Of FieldRecord)
            Get
                If _mergeFieldsList Is Nothing OrElse _mergeFieldsList.Count = 0 Then
                    _mergeFieldsList = New List(Of FieldRecord)
                    If ApplicationRuntime.Cache("AllMailMergeFields") IsNot Nothing AndAlso ApplicationRuntime.Cache("AllMailMergeFields").Count > 0 Then
                        _mergeFieldsList.AddRange(ApplicationRuntime.Cache("AllMailMergeFields").ToArray(GetType(FieldRecord)))
                    End If
                End If
                Return _mergeFieldsList
            End Get
            Private Set(ByVal value As List(Of FieldRecord))
                _mergeFieldsList = value
            End Set
        End Property

        ''' <summary>
        ''' The merge queue belongs to this instance, so copies queued through one helper object are
        ''' not seen by another.
        ''' </summary>
        Public Sub New()
            _mergeFieldsList = New List(Of FieldRecord)
            _mailMergeDocumentDictionary = New Dictionary(Of Object, FileDetail)
        End Sub

#Region "retrieve/update/delete DocumentData"
        ''' <summary>
        ''' The first call creates the document data in slot 0 and later calls return that same
        ''' object until UpdateDocumentData replaces it.
        ''' </summary>
        Public Function RetrieveDocumentData(ByRef uiHelper As OfficeUIHelper) As DocumentData Implements IOfficeDocumentHelper.RetrieveDocumentData
            If uiHelper(By.Index, 0) Is Nothing Then
                Dim data As DocumentData = New DocumentData
                ' For WordDocument, default enable automatically retrieve document type
                data.EnableDocumentTypeAutoRetrieval = True
                uiHelper(By.Index, 0) = data
            End If

            Return DirectCast(uiHelper(By.Index, 0), DocumentData)
        End Function

        ''' <summary>
        ''' Replaces slot 0 unconditionally and always reports success.
        ''' </summary>
        Public Function UpdateDocumentData(ByRef uiHelper As OfficeUIHelper, ByVal data As DocumentData) As Boolean Implements IOfficeDocumentHelper.UpdateDocumentData
            uiHelper(By.Index, 0) = data
            Return True
        End Function

        ''' <summary>
        ''' Returns True whether or not any data was stored.
        ''' </summary>
        Public Function DeleteDocumentData(ByRef uiHelper As OfficeUIHelper) As Boolean Implements IOfficeDocumentHelper.DeleteDocumentData
            If uiHelper.Data.ContainsKey(DataFields.DocumentData.ToString()) Then
                uiHelper.Data.Remove(CType(DataFields.DocumentData, Int32))
            End If

            Return True
        End Function
#End Region

#Region "Check whether the document is saved in synergy"
        ''' <summary>
        ''' Returns False when the helper has no data dictionary, no DocumentData entry or a Nothing
        ''' entry; otherwise it returns the stored IsSavedToSynergy flag.
        ''' </summary>
        Public Function IsSaveToServer(ByRef uiHelper As OfficeUIHelper) As Boolean Implements IOfficeDocumentHelper.IsSaveToServer
            If uiHelper.Data IsNot Nothing Then
                If uiHelper.Data.ContainsKey(DataFields.DocumentData.ToString()) Then
                    If uiHelper.Data(CType(DataFields.DocumentData, Int32)) IsNot Nothing Then
                        Dim data As DocumentData = DirectCast(uiHelper(By.Index, 0), DocumentData)
                        Return data.IsSavedToSynergy
                    End If
                End If
            End If

            Return False
        End Function
#End Region

#Region "default document type"
        ''' <summary>
        ''' The UI helper is not consulted; the default type comes only from the Word settings.
        ''' </summary>
        Public Function GetDefaultDocumentType(ByRef uiHelper As OfficeUIHelper) As Integer Implements IOfficeDocumentHelper.GetDefaultDocumentType
            Return OfficeCore.Setting.MSWord.DefaultDocumentType
        End Function
#End Region

#Region "SavePhysicalFile"
        ''' <summary>
        ''' To save the physical attachment file to temporary folder
        ''' </summary>
        ''' <param name="uiHelper"></param>
        ''' <param name="saveDocumentParameters"></param>
        ''' <param name="fileName"></param>
        ''' <param name="filePath"></param>
        ''' <param name="saveInTemporaryFolder">(OPTIONAL, Default True)Specifies whether [saves in temporary folder]</param>
        ''' <returns></returns>
        ''' <remarks>Note: Only supported for Microsoft Word</remarks>
        Public Function SavePhysicalFile(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters, Optional ByRef fileName As String = "", Optional ByRef filePath As String = "", Optional ByRef fileFolderPath As String = "", Optional saveInTemporaryFolder As Boolean = True) As Boolean Implements IOfficeDocumentHelper.SavePhysicalFile
            ' Merged copies prepared by PrepareMailMergeData already exist on disk, so when this
            ' flag is set and the file is present, nothing is saved and the caller's names are
            ' kept. Path and name are joined directly here, so FilePath must end with a separator
            ' for the check to find the file.
            If saveDocumentParameters.DocumentAttachmentDataPreparedEarly AndAlso File.Exists(saveDocumentParameters.FilePath & saveDocumentParameters.FileName) Then
                Return True
            End If

            Try
                ' The folder-path output is always cleared, and no later branch sets it again.
                fileFolderPath = String.Empty
                Dim isSavedInfolder As Boolean = False
                Dim isDocFileFolderPathExist As Boolean = False
                ' The active item must be a Word Document; DirectCast throws for anything else,
                ' and the Catch below rethrows that.
                Dim activeDocument As Document = DirectCast(uiHelper.GetActiveItem(), Document)
                Dim fullFileName As String = activeDocument.Name
                Dim activeDocumentPathName As String = activeDocument.FullName
                Dim documentAttachmentFileExtension As String = Path.GetExtension(activeDocumentPathName)
                ' isOnline and isFile stay False unless set below, so an online document is never
                ' treated as a local file.
                Dim isOnline As Boolean
                Dim isFile As Boolean

                ' A full name starting with "http", in any case, marks a document opened from a
                ' web location.
                If activeDocumentPathName.StartsWith("http", StringComparison.CurrentCultureIgnoreCase) Then
                    isOnline = True
                Else
                    ' A local document counts as a file only when its name has both an extension
                    ' and a directory part. A new unsaved document with a bare name such as
                    ' "Document1" fails both tests and falls through to the SaveAs path below.
                    isFile = Not String.IsNullOrEmpty(Path.GetFullPath(activeDocumentPathName)) AndAlso Path.HasExtension(activeDocumentPathName) AndAlso Not String.IsNullOrEmpty(Path.GetDirectoryName(activeDocumentPathName))
                End If

                If isFile Then
                    ' HTML documents are always saved again under a new name in Word's default
                    ' format and are never saved in place.
                    If Path.GetExtension(activeDocumentPathName).ToLower.Equals(".html") OrElse Path.GetExtension(activeDocumentPathName).ToLower.Equals(".htm") Then
                        isSavedInfolder = True
                    Else
                        ' Documents from the internet cache and read-only documents are always
                        ' copied with SaveAs. Documents in the user's temporary folder keep the
                        ' caller's choice, and any other local document is saved where it is.
                        Dim iecachePath As String = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)
                        If activeDocumentPathName.Contains(iecachePath) Then
                            saveInTemporaryFolder = True
                        ElseIf Not Utils.FileUtil.IsFileSaveInUserTemporaryFolder(activeDocumentPathName) Then
                            saveInTemporaryFolder = False
                        End If

                        If activeDocument.ReadOnly Then
                            saveInTemporaryFolder = True
                        End If

                        If Not saveInTemporaryFolder Then
                            ' A file name longer than the supported attachment-name length makes
                            ' the whole method return False; the name is not shortened.
                            If fullFileName.Length > Constants.DOCUMENT_ATTACHMENT_FILENAME_MAXIMUM_SUPPORT_LENGTH Then
                                Return False
                            Else
                                activeDocument.Save()
                                ' Marks the in-place save so the SaveAs block below is skipped.
                                isDocFileFolderPathExist = True
                            End If
                        End If
                    End If
                End If

                ' Reached for HTML documents and for every document that was not saved in place.
                If Not isDocFileFolderPathExist OrElse isSavedInfolder Then
                    ' Saving as a new document names the file after the subject. Saving to an
                    ' existing document clears the name so that Word's own document name is used.
                    If saveDocumentParameters.SaveAsMode <> SaveAsModes.ExistingDocument Then
                        fileName = DocumentHelper.GetValidAttachmentFilenameFromDocumentSubject(saveDocumentParameters, filePath)
                    ElseIf saveDocumentParameters.SaveAsMode = SaveAsModes.ExistingDocument Then
                        fileName = String.Empty
                    End If

                    ' Fallbacks in order: the subject-based name, then Word's document name, then
                    ' a fixed placeholder.
                    If String.IsNullOrEmpty(fileName) Then
                        fileName = activeDocument.Name
                    End If

                    If String.IsNullOrEmpty(fileName) Then
                        fileName = "(No attachment filename)"
                    End If

                    ' For a local, writable document the save parameters are pointed at the
                    ' document's folder. filePath itself is only given a trailing backslash so the
                    ' name can be appended to it.
                    If Not String.IsNullOrEmpty(Path.GetDirectoryName(activeDocumentPathName)) AndAlso Not isOnline AndAlso Not activeDocument.ReadOnly Then
                        saveDocumentParameters.FilePath = Path.GetDirectoryName(activeDocumentPathName)
                        If Not filePath.EndsWith("\") Then
                            filePath = filePath & "\"
                        End If
                    End If

                    If isSavedInfolder Then
                        activeDocument.SaveAs(filePath + fileName, WdSaveFormat.wdFormatDocumentDefault)
                    Else
                        ' The original extension is added when the chosen name lacks a valid one:
                        ' subject "Offer" from "Offer.docx" becomes "Offer.docx". Online documents
                        ' keep the name exactly as built.
                        If Not isOnline AndAlso Not Utils.FileUtil.HasValidFileExtension(fileName) AndAlso Not String.IsNullOrEmpty(documentAttachmentFileExtension) Then
                            fileName = fileName & documentAttachmentFileExtension
                        End If

                        activeDocument.SaveAs(filePath + fileName)
                    End If
                End If

                ' Both outputs are read back from Word after the save, so they name the file
                ' actually written, including any extension Word added. filePath always ends with
                ' a backslash.
                activeDocumentPathName = activeDocument.FullName
                If Not String.IsNullOrEmpty(Path.GetDirectoryName(activeDocumentPathName)) Then
                    filePath = Path.GetDirectoryName(activeDocumentPathName)
                End If

                If Not filePath.EndsWith("\") Then
                    filePath = filePath & "\"
                End If

                fileName = Path.GetFileName(activeDocumentPathName)
                ' When Word's name has no extension, the first file matching "*.d*" directly
                ' inside the parameters' folder is used instead.
                If Path.GetExtension(fileName) = String.Empty Then
                    Dim files() As String = Directory.GetFiles(saveDocumentParameters.FilePath, "*.d*", SearchOption.TopDirectoryOnly)
                    fileName = Path.GetFileName(files(0))
                End If

                Return True
            Catch ex As Exception
                Throw ex
            End Try
        End Function
#End Region

        Public Function CheckAllowSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData, ByVal saveMethod As SaveMethod) As Boolean Implements IOfficeDocumentHelper.CheckAllowSave
            'Allow save operation if activeDocument is not null
            If uiHelper.HasActiveDocument() Then
                Return True
            End If

            ' With no active document the user gets a "Document: Required" error and the save is
            ' refused.
            OfficeUIHelper.ShowMessage(OfficeCore.Term.String("07226", "Document") + ": " + OfficeCore.Term.String("22140", "Required"), OfficeUIHelper.MessageType.Error)
            Return False
        End Function

#Region "mapping from FileDetail to DocumentData"
        ''' <summary>
        ''' Saves the active document as filtered HTML at filePath\filename; if that file already
        ''' exists, the document is saved to its current location instead. The encoding is read from
        ''' the document's web options before saving and handed on with the file for processing. Any
        ''' exception is rethrown as a plain Exception that keeps only the message.
        ''' </summary>
        Public Function ConvertToHtmlDocument(ByVal uiHelper As OfficeUIHelper, ByVal filename As String, ByVal filePath As String, ByVal fileFolderPath As String) As String Implements IOfficeDocumentHelper.ConvertToHtmlDocument
            Try
                Dim activeDocument As Document = DirectCast(uiHelper.GetActiveItem(), Document)
                Dim documentFullName As String = System.IO.Path.Combine(filePath, filename)
                Dim currentEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(activeDocument.WebOptions.Encoding)
                If System.IO.File.Exists(documentFullName) Then
                    activeDocument.Save()
                Else
                    activeDocument.SaveAs(documentFullName, WdSaveFormat.wdFormatFilteredHTML)
                End If

                Return DocumentHelper.GetProcessingHtmlFile(documentFullName, filename, filePath, currentEncoding)
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Fills Data.Subject only when it is empty; an existing subject is left untouched.
        ''' </summary>
        Public Function PrepareDocumentData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.PrepareDocumentData
            If uiHelper Is Nothing Then
                Throw New ArgumentNullException("uiHelper")
            End If

            'If document data subject is null or empty, retrieve document subject
            Try
                If String.IsNullOrEmpty(saveDocumentParameters.Data.Subject) Then
                    Dim activeDocument As Document = DirectCast(uiHelper.GetActiveItem(), Document)

                    Dim documentSubject As String = String.Empty

                    With activeDocument
                        ' A document whose name has an extension takes its file name as the
                        ' subject, so "C:\Docs\Offer.docx" gives "Offer". A file in the user's
                        ' temporary folder that was never saved to the server gives no subject at
                        ' this step.
                        If Path.HasExtension(.Name) Then
                            If FileUtil.IsFileSaveInUserTemporaryFolder(.FullName) AndAlso Not saveDocumentParameters.Data.IsSavedToSynergy Then
                                documentSubject = String.Empty
                            Else
                                documentSubject = Path.GetFileNameWithoutExtension(.FullName)
                            End If
                        End If

                        ' The next choice is the first paragraph's text, cleaned by
                        ' GetValidDocumentSubject, cut to the maximum subject length and trimmed.
                        If String.IsNullOrEmpty(documentSubject) AndAlso .Paragraphs IsNot Nothing Then
                            Dim content As String = .Range.Paragraphs.First.Range.Text
                            content = DocumentHelper.GetValidDocumentSubject(content)
                            documentSubject = Left(content, Constants.DOCUMENT_SUBJECT_MAXIMUM_SUPPORT_LENGTH).Trim
                        End If

                        If String.IsNullOrEmpty(documentSubject) Then
                            documentSubject = .Name
                        End If

                        If String.IsNullOrEmpty(documentSubject) Then
                            documentSubject = "(No subject)"
                        End If
                    End With

                    ' Cut again here because the name-based choices above are not shortened.
                    saveDocumentParameters.Data.Subject = Left(documentSubject, Constants.DOCUMENT_SUBJECT_MAXIMUM_SUPPORT_LENGTH)
                End If
            Catch ex As Exception
                'use default subject
                saveDocumentParameters.Data.Subject = "(No subject)"
            End Try

            Return True
        End Function
#End Region

#Region "mail merge support"

        ''' <summary>
        ''' Runs only while slot 2 is set, that is, while a merge is being saved to the server. Each
        ''' call loads the next queued merged copy into the save parameters, and an empty slot
        ''' converts to False.
        ''' </summary>
        Public Sub PerformSaveDocumentCopiesLogic(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) Implements IOfficeDocumentHelper.PerformSaveDocumentCopiesLogic
            If CBool(uiHelper(By.Index, 2)) Then 'GALNENIX_MailMergeSendToGALNENIX field set to true 
                Try
                    MapMailMergeDataIntoDocumentData(uiHelper, saveDocumentParameters)
                Catch ex As Exception
                    Throw ex
                End Try
            End If
        End Sub

        ''' <summary>
        ''' True while merged copies remain queued. Each PerformSaveDocumentCopiesLogic call removes
        ''' one copy, so this turns False after the last one.
        ''' </summary>
        Public ReadOnly Property isSaveNextDocumentCopy() As Boolean Implements IOfficeDocumentHelper.isSaveNextDocumentCopy
            Get
                Return (_mailMergeDocumentDictionary.Count > 0)
            End Get
        End Property

        ''' <summary>
        ''' Builds the queue of merged copies, again only while slot 2 is set.
        ''' </summary>
        Public Sub PrepareSaveDocumentCopiesData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) Implements IOfficeDocumentHelper.PrepareSaveDocumentCopiesData
            If CBool(uiHelper(By.Index, 2)) Then
                Try
                    PrepareMailMergeData(uiHelper, saveDocumentParameters)
                Catch ex As Exception
                    Throw ex
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Collects nothing for Word documents and reports success.
        ''' </summary>
        Public Function GetAttachmentsList(ByRef uiHelper As OfficeUIHelper, ByVal fileFolderPath As String, ByRef saveDocumentParams As DocumentHelper.SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.GetAttachmentsList
            Return True
        End Function

        Public Function CheckAttachments(ByRef uiHelper As OfficeUIHelper,
                                         ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters,
                                         ByVal checkSize As Boolean,
                                         Optional ByVal throwException As Boolean = False) As Boolean Implements IOfficeDocumentHelper.CheckAttachments

            'check document attachment size
            If saveDocumentParameters.SaveAsDocumentBody Then
                Return True
            End If

            ' A configured maximum of 0 disables the size check.
            If OfficeCore.Setting.MaximumDocumentAttachmentSize <> 0 Then
                'save word document return true means the physical attachment is created successfully.
                If SavePhysicalFile(uiHelper, saveDocumentParameters, saveDocumentParameters.FileName, saveDocumentParameters.FilePath, saveDocumentParameters.FileItemFolderPath) Then
                    ' The file is written first so its size on disk can be measured. With a limit
                    ' of 1000 bytes, a 1500-byte file is refused: by exception when throwException
                    ' is set, otherwise by a message and a False result.
                    Dim fi As FileInfo = New FileInfo(saveDocumentParameters.FilePath + saveDocumentParameters.FileName)
                    If fi.Length > OfficeCore.Setting.MaximumDocumentAttachmentSize Then
                        If throwException Then
                            Throw New OfficeApplicationException(OfficeCore.Term.String(36352, "Attachment exceeds maximum file size!"))
                        Else
                            OfficeUIHelper.ShowMessage(OfficeCore.Term.String(36352, "Attachment exceeds maximum file size!"), OfficeUIHelper.MessageType.Error)
                            Return False
                        End If
                    End If
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' Runs the same size check, but reports an oversized file by throwing
        ''' OfficeApplicationException instead of showing a message.
        ''' </summary>
        Public Function AfterShowSaveAsForm(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.AfterShowSaveAsForm
            'check document attachment size
            Return CheckAttachments(uiHelper, saveDocumentParameters, True, True)
        End Function

        Public Function BeforeShowSaveAsForm(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.BeforeShowSaveAsForm
            Return True
        End Function

        ''' <summary>
        ''' Any failure while reading the setting is swallowed, so the caller gets Nothing both for
        ''' a missing template and for an error.
        ''' </summary>
        Public Function GetQuickSaveTemplate(ByRef uiHelper As OfficeUIHelper) As Dictionary(Of String, Object) Implements IOfficeDocumentHelper.GetQuickSaveTemplate
            Try
                Dim qsTemplate = OfficeCore.Setting.QuickSaveTemplate(Personalization.QuickSaveDefaultType.MSWord)
                If qsTemplate IsNot Nothing Then
                    Return qsTemplate.Props
                End If
            Catch ex As Exception

            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Custom properties are written into the active document only when slot 2 is not set, so a
        ''' merge saved to the server leaves the main merge document's properties untouched.
        ''' </summary>
        Public Function Saving(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.Saving
            If Not uiHelper(By.Index, 2) Then
                Dim activeDocument As Document = DirectCast(uiHelper.GetActiveItem(), Document)
                Dim customProperties As ItemCustomProperties = New ItemCustomProperties(activeDocument)
                DocumentHelper.SetDocumentCustomProperties(customProperties, data)
            End If
            Return True
        End Function


        ''' <summary>
        ''' No second account mapping is done for Word documents; the result is always False.
        ''' </summary>
        Public Function RePerformAccountMapping(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.RePerformAccountMapping
            Return False
        End Function

        Public Function SetDocumentCustomProperties(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.SetDocumentCustomProperties
            Return True
        End Function

        ''' <summary>
        ''' Saves are never queued for Word documents.
        ''' </summary>
        Public Function QueueUpSave(ByRef uiHelper As OfficeUIHelper, saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.QueueUpSave
            Return False
        End Function

        ''' <summary>
        ''' Always returns Nothing, and any delegate assigned to it is discarded.
        ''' </summary>
        Public Property SaveDocumentDelegate As DocumentHelper.SaveDocumentDelegate Implements IOfficeDocumentHelper.SaveDocumentDelegate
            Get
                Return Nothing
            End Get
            Set(value As DocumentHelper.SaveDocumentDelegate)

            End Set
        End Property

        Public Function BeforeSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.BeforeSave
            Return True
        End Function

        Public Function AfterSave(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.AfterSave
            Return True
        End Function

        Public Function PopulateDataForQuickSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.PopulateDataForQuickSave
            Return True
        End Function

        ''' <summary>
        ''' A Word document is saved as an attachment, new or to an existing document, and may be
        ''' published; it has no e-mail recipients.
        ''' </summary>
        Public Function GetDefaultSaveDocumentParameters(ByRef uiHelper As OfficeUIHelper) As DocumentHelper.SaveDocumentParameters Implements IOfficeDocumentHelper.GetDefaultSaveDocumentParameters
            Dim saveDocumentParams As New DocumentHelper.SaveDocumentParameters
            With saveDocumentParams
                .SaveMethod = SaveMethod.QuickSave
                .SaveAsMode = SaveAsModes.NewDocument
                .SaveAsDocumentBody = False
                .AllowSaveAsNewDocument = True
                .AllowSaveAsExistingDocument = True
                .AllowSaveAsBody = False
                .AllowSaveAsAttachment = True
                .FilePath = String.Empty
                .FileName = String.Empty
                .FileItemFolderPath = String.Empty
                .Attachments = New List(Of FileDetail)
                .ShowDocumentSaveAsModeControl = True
                .ShowSaveAsBodyOrAttachmentControl = False
                .ShowMainDocumentControl = True
                .ShowAccountControl = True
                .ShowResourceControl = True
                .ShowPublishAsControl = True
                .ShowFollowUpControl = True
                .ShowSaveAsDraftButton = True
                .ShowKnownRecipientsLinkLabel = False
                ' Data starts as Nothing, so the caller must assign it before PrepareDocumentData
                ' or MapMailMergeDataIntoDocumentData read it.
                .Data = Nothing
            End With
            Return saveDocumentParams
        End Function

        ''' <summary>Opens the downloaded file in Word as the active document.</summary>
        Public Function OpenPhysicalFile(ByVal uiHelper As OfficeUIHelper, ByVal filePath As String) As Boolean Implements IOfficeDocumentHelper.OpenPhysicalFile
            ' The path is passed as an Object because the Word interop Open method takes its
            ' arguments as Object.
            Dim wordApp As Microsoft.Office.Interop.Word.Application = uiHelper.GetActiveApplication
            Dim fileName As Object = filePath
            wordApp.Documents.Open(fileName)
            Return True
        End Function

        ''' <summary>
        ''' Viewing is not supported for Word documents; the result is always False.
        ''' </summary>
        Public Function ViewDocument(ByRef uiHelper As OfficeUIHelper) As Boolean Implements IOfficeDocumentHelper.ViewDocument
            Return False
        End Function


        ''' <summary>
        ''' tries to show the Microsoft Word Mail merge task pane and taskpane manager
        ''' </summary>
        ''' <param name="uiHelperType"></param>
        ''' <remarks></remarks>
        Public Shared Sub OpenTaskPane(ByVal uiHelperType As Type, ByVal mailMergeGroup As MailMergeGroups, ByVal show As Boolean)

            'instantiate uihelper
            Dim uiHelper As OfficeUIHelper = Nothing
            ' The helper type must have a parameterless constructor, and each call creates a fresh
            ' helper.
            uiHelper = CType(Activator.CreateInstance(uiHelperType), OfficeUIHelper)

            If Not TypeOf (uiHelper) Is OfficeUIHelper Then
                Throw New NotSupportedException("uiHelperType")
            End If

            ' The command ends without opening anything when login fails.
            If Not OfficeCore.DoLogIn() Then
                Return
            End If

            ' Users with any of these three licence types are told the feature is unavailable, and
            ' add-in actions are switched off on the helper.
            If (OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.EmployeeSelfService Or OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.Business Or
                OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.CRM) Then
                MessageBox.Show(OfficeCore.Term.String(35916, "You are not able to make use of this functionality, because of the license type linked to your resource card."), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                uiHelper.CheckIsAllowExecuteAddInActions(False)
                Return
            End If

            ' Any error while creating or toggling the pane is swallowed; navigation below is then
            ' attempted only if a manager exists.
            Try
                If uiHelper.GetWordDocument IsNot Nothing Then
                    ' The pane manager is created on first use and dropped immediately if its
                    ' window was not created, is disposed or has no handle, so a broken manager is
                    ' never kept.
                    If uiHelper.CalvetroTaskPaneManager Is Nothing Then
                        uiHelper.CalvetroTaskPaneManager = New CalvetroTaskPaneManager(OfficeCore.Setting.LastUsedWebsite, uiHelper.GetOfficeWrapper, uiHelper.GetCustomTaskPanes, uiHelper.GetRibbon)
                        If Not uiHelper.CalvetroTaskPaneManager.Created OrElse uiHelper.CalvetroTaskPaneManager.IsDisposed OrElse Not uiHelper.CalvetroTaskPaneManager.IsHandleCreated Then
                            uiHelper.CalvetroTaskPaneManager = Nothing
                        End If
                    End If

                    ' Passing show as False hides the pane, but the navigation below still runs
                    ' whenever a manager exists.
                    If uiHelper.CalvetroTaskPaneManager IsNot Nothing Then
                        If show Then
                            uiHelper.CalvetroTaskPaneManager.ShowCalvetroTaskPane()
                        Else
                            uiHelper.CalvetroTaskPaneManager.HideCalvetroTaskPane()
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            'navigate task pane manager to mail merge task pane
            Dim parameters As New SortedList
            ' The mail merge plug-in receives the group name, "CRM" or "HRM", under the key "Key".
            parameters.Add("Key", mailMergeGroup.ToString)
            If uiHelper.CalvetroTaskPaneManager IsNot Nothing Then
                uiHelper.CalvetroTaskPaneManager.NavigateTo("BrimeDor.Office.PlugIns.MailMerge", parameters)
            End If
        End Sub

        ''' <summary>Tells the user that the active document is no mail merge document.</summary>
        Private Shared Sub ShowNotMailMergeDocument()
            ' The message is built from translated terms with English fallbacks and reads
            ' "Document: Not Mail merge Document".
            OfficeUIHelper.ShowMessage(OfficeCore.Term.String(7226, "Document") + ": " + OfficeCore.Term.String(10822, "Not") + " " + OfficeCore.Term.String(204, "Mail merge") + " " + OfficeCore.Term.String(7226, "Document"),
                                       OfficeUIHelper.MessageType.Error)
        End Sub

        ''' <summary>
        ''' Lets the user search the accounts (CRM) or employees (HRM) of the server, or pick a
        ''' template, and attaches the records found to the active document as its data source: a
        ''' tab-separated file whose first row names the merge fields. A document with fields of
        ''' the other group is refused.
        ''' </summary>
        Public Shared Sub MailMergeSelectTargetGroup(ByVal uiHelperType As Type, ByVal mailMergeGroup As MailMergeGroups, ByVal useTemplate As Boolean)
            Dim uiHelper As OfficeUIHelper = CType(Activator.CreateInstance(uiHelperType), OfficeUIHelper)

            ' The command ends when login or CheckESSLicense fails.
            If Not DocumentHelper.DoLogIn(uiHelper) OrElse Not DocumentHelper.CheckESSLicense(uiHelper) Then
                Return
            End If

            ' MailMergeHasInvalidTags returns True only when no merge field carries the other
            ' group's prefixes, so a document that mixes in fields of the other group is refused
            ' here.
            If Not MailMergeHasInvalidTags(uiHelper, mailMergeGroup) Then
                ShowNotMailMergeDocument()
                Return
            End If

            Dim mailMergeFields As String = String.Empty
            Dim xmlRequest As String = String.Empty
            Dim xmlRequestCount As Integer
            ' Produces the tab-separated header row, the column part of the server request and the
            ' expected column count, all derived from the document's merge fields.
            SetMailMergeFieldsAndXmlRequest(uiHelper, mailMergeGroup, mailMergeFields, xmlRequest, xmlRequestCount)

            Dim searchForm As New MailMergeSearchForm With {.SearchType = mailMergeGroup, .UseTemplate = useTemplate,
                .DomainName = OfficeCore.Setting.DefaultWebSite(True), .Language = OfficeCore.Setting.Language,
                .PageSize = CStr(OfficeCore.Setting.Value(Constants.SETTING_MSWORD_PAGESIZE, "")),
                .AddressType = CStr(OfficeCore.Setting.Value(Constants.SETTING_MSWORD_ADDRESS_TYPE, "")),
                .MailMergeFields = mailMergeFields, .XmlRequest = xmlRequest}
            ' Cancelling the search ends the command with the document unchanged.
            If OfficeUIHelper.ShowFormDialog(searchForm) <> DialogResult.OK Then
                Return
            End If

            ' The header row is the first line. Each server row follows on its own CRLF-separated
            ' line with tab-separated values in header order; with 6 columns, a row of 4 values is
            ' padded with 2 empty columns.
            Dim records As New StringBuilder(mailMergeFields)
            Dim currentAccount As String = String.Empty
            For Each row As System.Xml.XmlNode In WebUtil.RetrieveXml(searchForm.CompleteUrl).SelectNodes("/*/Rows/Row")
                Dim values As String = MailMergeParseXml(row, currentAccount, xmlRequestCount)
                If values <> PARSE_XML_ERROR Then
                    records.Append(vbCrLf).Append(values)
                End If
            Next

            Dim mergeDocument As Document = uiHelper.GetActiveItem()
            ' The data file is placed in the "MailMerge" temporary folder and named after the
            ' document, so "Letter.docx" gives "Letter_Data.txt". An earlier file with the same
            ' name is overwritten.
            Dim dataSource As String = Path.Combine(OfficeCore.GetDocumentTemporarySavePath("MailMerge"), Path.GetFileNameWithoutExtension(mergeDocument.Name) & "_Data.txt")
            File.WriteAllText(dataSource, records.ToString)
            mergeDocument.MailMerge.OpenDataSource(dataSource)
            ' Slots 1 and 3 keep the data source and the group for the merge command.
            ' PrepareMailMergeData also picks its key column from slot 3.
            uiHelper(By.Index, DataFields.MailMergeDataSource) = dataSource
            uiHelper(By.Index, DataFields.MailMergeGroup) = mailMergeGroup
            ' As after a merge field is put in: the ribbon offers the merge once a data source is attached.
            uiHelper.GetOfficeWrapper().OnDocumentChanged()
        End Sub

        ''' <summary>
        ''' Show MailMergeSettings form based on SynergyOutlookUIHelperType
        ''' </summary>
        ''' <param name="mailMergeDestination"></param>
        ''' <returns></returns>
        Public Shared Function MailMergePerformMailMerge(ByVal uiHelperType As Type, ByVal mailMergeDestination As MailMergeDestination) As Boolean
            ' Returns False when the login, licence or merge-field checks fail, and when the merge
            ' fails: that error is shown to the user.
            Dim success As Boolean = False
            Try
                Dim uiHelper As OfficeUIHelper = Nothing

                Dim settingsForm As MailMergeSettings
                Try
                    uiHelper = CType(Activator.CreateInstance(uiHelperType), OfficeUIHelper)

                    If Not TypeOf (uiHelper) Is OfficeUIHelper Then
                        Throw New NotSupportedException("uiHelperType")
                    End If

                    If Not DocumentHelper.DoLogIn(uiHelper) Then
                        Return False
                    End If

                    If Not DocumentHelper.CheckESSLicense(uiHelper) Then
                        Return False
                    End If

                    ' A document without a qualifying field of either group, or whose data source
                    ' has an empty name, is refused.
                    If Not MailMergeHasValidTags(uiHelper) OrElse uiHelper.GetActiveItem.MailMerge.DataSource.Name.Length = 0 Then
                        ShowNotMailMergeDocument()
                        Return False
                    End If

                    Dim mailMergeGroup As MailMergeGroups = MailMergeGroups.CRM
                    ' The group falls back to CRM when no target-group selection has stored one.
                    If (uiHelper(By.Index, 3) IsNot Nothing) Then
                        mailMergeGroup = CType(uiHelper(By.Index, 3), MailMergeGroups)
                    End If

                    settingsForm = New MailMergeSettings(mailMergeDestination, mailMergeGroup)

                    ' get correct number of records in database & allow user to set From and To values in OptionsForm
                    With uiHelper.GetActiveItem.MailMerge.DataSource

                        ' Moving to the last record makes ActiveRecord report that record's
                        ' number, for example 25 for a 25-record source. This bounds the From/To
                        ' range, and the source is then rewound to the first record.
                        .ActiveRecord = Microsoft.Office.Interop.Word.WdMailMergeActiveRecord.wdLastRecord
                        settingsForm.MaxRecords = .ActiveRecord
                        .ActiveRecord = Microsoft.Office.Interop.Word.WdMailMergeActiveRecord.wdFirstRecord

                    End With

                    If OfficeUIHelper.ShowFormDialog(settingsForm) = DialogResult.OK Then
                        ' now get options from form & set corresponding Word properties
                        With uiHelper.GetActiveItem.MailMerge
                            ' The chosen range and blank-line option are written into Word's merge
                            ' settings and remain on the document after the merge.
                            .DataSource.FirstRecord = settingsForm.MergeFrom
                            .DataSource.LastRecord = settingsForm.MergeTo
                            .SuppressBlankLines = settingsForm.SuppressEmptyLines

                            Dim doExecute As Boolean = True
                            Select Case mailMergeDestination
                                Case MailMergeDestination.SendToEmail
                                    .Destination = WdMailMergeDestination.wdSendToEmail
                                    .MailAsAttachment = settingsForm.EmailAttachment
                                    .MailSubject = settingsForm.EmailSubject
                                    .MailAddressFieldName = settingsForm.EmailTo
                                Case MailMergeDestination.SendToNewDocument
                                    .Destination = WdMailMergeDestination.wdSendToNewDocument
                                Case MailMergeDestination.SendToPrinter
                                    .Destination = WdMailMergeDestination.wdSendToPrinter
                                ' A server save runs no Word merge. Slot 2 is set for the duration
                                ' of SaveDocument, so Saving skips the custom properties and the
                                ' copy methods merge and queue each record; the slot is cleared
                                ' once SaveDocument returns.
                                Case MailMergeDestination.SendToSynergy
                                    doExecute = False

                                    ' set the flag so we don't set Mailmerge properties
                                    uiHelper(By.Index, 2) = True

                                    Dim controller As DocumentController = DocumentController.Current

                                    ' Do the save
                                    controller.SaveDocument(uiHelperType, SaveMethod.SaveAs, True)

                                    uiHelper(By.Index, 2) = False
                            End Select

                            Try
                                If doExecute Then
                                    ' Word errors are rethrown with an "Unable to merge: " prefix
                                    ' and are then shown by the Catch below.
                                    .Execute()
                                End If
                            Catch ex As Exception
                                Throw New InvalidOperationException("Unable to merge: " + ex.Message)
                            End Try
                        End With
                    End If

                Catch ex As Exception
                    ' Every failure above, including the NotSupportedException for a wrong helper
                    ' type, is shown to the user instead of being thrown.
                    OfficeUIHelper.ShowMessage(ex.Message, OfficeUIHelper.MessageType.Error, False)
                    Return False
                End Try
            Finally

            End Try

            ' Also reached when the user cancels the settings form.
            Return True
        End Function


        ''' <summary>Extracts and returns the column name from a row of text extracted from the XML document table row.
        ''' </summary>
        ''' <returns>Column name</returns>
        Private Shared Function MailMergeParseXml(ByVal child As System.Xml.XmlNode, ByRef currentAccount As String, ByVal xmlRequestCount As Integer) As String
            ' Joins the text of the row's child nodes with tabs, in order, and also stores the
            ' first node's text in currentAccount. A row with fewer cells than xmlRequestCount
            ' triggers a notice and is padded with empty trailing columns. Any exception yields
            ' PARSE_XML_ERROR.
            Dim fieldIndex As Integer = 0
            Dim cell As System.Xml.XmlNode
            Dim values As New StringBuilder

            Dim tag As String = String.Empty

            Try

                For Each cell In child.ChildNodes
                    'get first value as account ID
                    If fieldIndex = 0 Then
                        currentAccount = cell.InnerText
                    Else
                        values.Append(ChrW(9))
                    End If
                    ' The first cell also stays in the output, so it fills the first column.
                    values.Append(cell.InnerText)
                    fieldIndex += 1
                Next

                ' With xmlRequestCount 6 and 4 cells, the notice is shown for that row and 2 tabs
                ' are appended, giving 6 columns with the last two empty. A row with more cells
                ' than expected is kept whole, without a notice.
                If fieldIndex < xmlRequestCount Then
                    OfficeUIHelper.ShowMessage("Document fields inconsistent with " & OfficeCore.Term.String(34430, "Contoso Portal"), OfficeUIHelper.MessageType.Information)
                End If
                ' create a string of tabs with the correct number of fields so that text inserted in correct columns
                For i As Integer = fieldIndex To xmlRequestCount - 1
                    values.Append(ChrW(9))
                Next

                Return values.ToString

            Catch ex As Exception
                Return PARSE_XML_ERROR
            End Try
        End Function

        ''' <summary>
        ''' True when at least one merge field starts with one of the group's prefixes
        ''' (case-sensitive) and has a lookup number in MergeFieldsList. When no group is given, it
        ''' is True if either group qualifies.
        ''' </summary>
        Friend Shared Function MailMergeHasValidTags(ByRef uiHelper As OfficeUIHelper,
                                                   Optional ByVal mailMergeGroup As MailMergeGroups = CType(-1, MailMergeGroups)) As Boolean


            If uiHelper Is Nothing Then
                Throw New ArgumentNullException("uiHelper")
            End If

            Dim valPrefix1 As String = String.Empty
            Dim valPrefix2 As String = String.Empty

            Select Case mailMergeGroup
                Case MailMergeGroups.CRM
                    valPrefix1 = CRM_PREFIX
                    valPrefix2 = BACO_CRM_PREFIX
                Case MailMergeGroups.HRM
                    valPrefix1 = HR_PREFIX
                    valPrefix2 = BACO_HR_PREFIX
                Case CType(-1, MailMergeGroups)
                    If Not MailMergeHasValidTags(uiHelper, MailMergeGroups.CRM) AndAlso Not MailMergeHasValidTags(uiHelper, MailMergeGroups.HRM) Then Return False
                    Return True
            End Select

            Dim found As Boolean = False
            Dim tag As String = String.Empty

            ' Stops at the first qualifying field; a document with no merge fields gives False.
            For Each field As MailMergeField In uiHelper.GetActiveItem.MailMerge.Fields
                tag = MailMergeExtractTag(field.Code.Text)

                If tag.StartsWith(valPrefix1) OrElse tag.StartsWith(valPrefix2) Then
                    If MailMergeGetLookup(tag).Length > 0 Then
                        found = True
                        Exit For
                    End If
                End If
            Next

            Return found

        End Function

        ''' <summary>
        ''' True when no merge field starts with a prefix of the opposite group: CRM checks for
        ''' HR_/BACO_HR_, and HRM checks for CRM_/BACO_CRM_. Lookups are not consulted, and a
        ''' document without merge fields gives True.
        ''' </summary>
        Friend Shared Function MailMergeHasInvalidTags(ByRef uiHelper As OfficeUIHelper,
                                                         Optional ByVal mailMergeGroup As MailMergeGroups = CType(-1, MailMergeGroups)) As Boolean
            If uiHelper Is Nothing Then
                Throw New ArgumentNullException("uiHelper")
            End If

            Dim valPrefix1 As String = String.Empty
            Dim valPrefix2 As String = String.Empty

            Select Case mailMergeGroup
                Case MailMergeGroups.CRM
                    valPrefix1 = HR_PREFIX
                    valPrefix2 = BACO_HR_PREFIX
                Case MailMergeGroups.HRM
                    valPrefix1 = CRM_PREFIX
                    valPrefix2 = BACO_CRM_PREFIX
            End Select

            Dim found As Boolean = True
            Dim tag As String = String.Empty

            For Each field As MailMergeField In uiHelper.GetActiveItem.MailMerge.Fields
                tag = MailMergeExtractTag(field.Code.Text)

                If tag.StartsWith(valPrefix1) OrElse tag.StartsWith(valPrefix2) Then
                    found = False
                    Exit For
                End If
            Next

            Return found
        End Function
        Public Shared Function MailMergeExtractTag(ByVal tag As String) As String
            If Not tag.StartsWith(" MERGEFIELD ") Then
                Return tag.Trim
            End If

            ' " MERGEFIELD " is 12 characters with its leading space, so " MERGEFIELD
            ' CRM_Company_Name1 \* MERGEFORMAT " yields "CRM_Company_Name1": a switch after the
            ' name is cut off. The match is case-sensitive; any other field code is returned
            ' whole, trimmed.
            Return tag.Substring(12).Trim.Split(" "c)(0)

        End Function

        ''' <summary>
        ''' Performs a case-insensitive linear search of MergeFieldsList, which may first reload
        ''' from the cache. The first match's LookupNo is returned, and no match gives String.Empty.
        ''' </summary>
        Public Shared Function MailMergeGetLookup(ByVal fieldString As String) As String
            For Each fr As FieldRecord In MergeFieldsList
                If fr.FieldString.ToUpper.Equals(fieldString.ToUpper) Then
                    Return fr.LookupNo
                End If
            Next

            Return String.Empty
        End Function

        ''' <summary>
        ''' Adds each group field in the document that has a lookup number to fields, keyed by field
        ''' name with the lookup as the value. Names already present, including the fixed columns,
        ''' are skipped, so a field becomes one column however often it appears.
        ''' </summary>
        Private Shared Sub MailMergeGetFieldsAndRequestCode(ByRef uiHelper As OfficeUIHelper,
                                                            ByVal prefixToMatch1 As String,
                                                            ByVal prefixToMatch2 As String,
                                                            Optional ByRef fields As Dictionary(Of String, String) = Nothing)

            If fields Is Nothing Then
                fields = New Dictionary(Of String, String)
            End If

            Dim indexOf As Integer
            Dim tag As String = String.Empty
            Dim lookup As String = String.Empty

            For Each field As MailMergeField In uiHelper.GetActiveItem.MailMerge.Fields
                tag = MailMergeExtractTag(field.Code.Text)

                ' A tag taken from a field code other than MERGEFIELD may still contain spaces; it
                ' is cut at the first space found from position 1 onward.
                indexOf = tag.IndexOf(" ", 1)

                If indexOf > 0 Then
                    tag = tag.Substring(0, indexOf)
                End If

                ' Prefixes are compared after upper-casing the tag, so "crm_x" qualifies, while
                ' the dictionary key keeps the tag's original case.
                If tag.ToUpper.StartsWith(prefixToMatch1) OrElse tag.ToUpper.StartsWith(prefixToMatch2) Then
                    If Not fields.ContainsKey(tag) Then
                        lookup = MailMergeGetLookup(tag)

                        If Not String.IsNullOrEmpty(lookup) Then
                            fields.Add(tag, lookup)
                        End If
                    End If
                End If
            Next
        End Sub
        ''' <summary>Sets up _mailMergeFields & _mailMergeXmlRequest variables.
        ''' </summary>
        ''' <returns>True/False as success/failure</returns>
        Friend Shared Function SetMailMergeFieldsAndXmlRequest(ByRef uiHelper As OfficeUIHelper, _
            ByVal mailMergeGroup As MailMergeGroups,
            ByRef mailMergeFields As String, _
            ByRef xmlRequest As String, _
            ByRef xmlRequestCount As Integer) As Boolean

            ' The fixed columns come first, then the document's own group fields. Columns are
            ' numbered from 1 in the dictionary's enumeration order, and the same numbers are used
            ' for the header and for the XML_Col parameters, which keeps the two aligned.
            Dim tableColumns As New Dictionary(Of String, String)
            Dim i As Integer = 0
            Dim sbTableColumns As New StringBuilder
            Dim sbUrl As New StringBuilder

            Select Case mailMergeGroup
                Case MailMergeGroups.CRM
                    tableColumns.Add("CRM_Company_Name1", "")
                    tableColumns.Add("CRM_ContactPerson_LastName", "")
                    tableColumns.Add("CRM_Company_Guid", "colAccountID")
                    tableColumns.Add("CRM_Company_Code", "colAccountCode")
                    tableColumns.Add("CRM_Company_Email", "colAccountEmail")
                    tableColumns.Add("CRM_ContactPerson_Email", "colContactEmail")

                    MailMergeGetFieldsAndRequestCode(uiHelper, CRM_PREFIX, BACO_CRM_PREFIX, tableColumns)

                Case MailMergeGroups.HRM

                    tableColumns.Add("HR_Personal_ResourceId", "colID")
                    tableColumns.Add("HR_Personal_FullName", "colName")
                    tableColumns.Add("HR_Organization_Division", "colDivision")
                    tableColumns.Add("HR_Organization_CostCenter", "colCostcenter")
                    tableColumns.Add("HR_Organization_JobTitle", "colJobTitle")
                    tableColumns.Add("HR_Employment_Type", "colType")
                    tableColumns.Add("HR_Employment_Status", "colStatus")

                    MailMergeGetFieldsAndRequestCode(uiHelper, HR_PREFIX, BACO_HR_PREFIX, tableColumns)

            End Select

            For Each kvp As KeyValuePair(Of String, String) In tableColumns
                i += 1
                sbTableColumns.Append(kvp.Key)
                sbTableColumns.Append(ChrW(9))

                ' A column with an empty value, such as CRM_Company_Name1, is counted but gets no
                ' XML_Col parameter. For CRM with no extra fields, the request becomes
                ' &XML_Col3=colAccountID&XML_Col4=colAccountCode&XML_Col5=colAccountEmail&XML_Col6=colContactEmail&XML_MaxCols=6,
                ' and the count is 6.
                If Not String.IsNullOrEmpty(kvp.Value) Then
                    sbUrl.Append("&XML_Col")
                    sbUrl.Append(i.ToString)
                    sbUrl.Append("=")
                    sbUrl.Append(kvp.Value)
                End If
            Next

            ' The trailing tab is removed, so the header has one tab fewer than it has columns.
            mailMergeFields = sbTableColumns.ToString.Remove(sbTableColumns.ToString.LastIndexOf(ChrW(9)))

            sbUrl.Append("&XML_MaxCols=")
            sbUrl.Append(i.ToString)

            xmlRequest = sbUrl.ToString
            xmlRequestCount = i

            ' Always returns True.
            Return True
        End Function
        ''' <summary>
        ''' Merges each record of the data source (FirstRecord to LastRecord) into a document of
        ''' its own, saved in the temporary folder, and queues it with the account (CRM) or
        ''' resource (HRM) of its record; MapMailMergeDataIntoDocumentData then saves one queued
        ''' copy per call.
        ''' </summary>
        Friend Sub PrepareMailMergeData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters)
            Dim mergeDocument As Document = uiHelper.GetActiveItem()
            ' The key column comes from slot 3: HRM records are keyed by resource ID, and every
            ' other value by the company GUID column.
            Dim keyField As String = If(CType(uiHelper(By.Index, 3), MailMergeGroups) = MailMergeGroups.HRM, "HR_Personal_ResourceId", "CRM_Company_Guid")
            Dim folder As String = OfficeCore.GetDocumentTemporarySavePath("MailMerge")
            Dim baseName As String = Path.GetFileNameWithoutExtension(mergeDocument.Name)
            Dim extension As String = Path.GetExtension(mergeDocument.Name)
            Dim missing As Object = Type.Missing
            Dim doNotSave As Object = False
            ' Starts a fresh queue and drops any copies that were not yet saved.
            _mailMergeDocumentDictionary.Clear()
            With mergeDocument.MailMerge
                Dim firstRecord As Integer = .DataSource.FirstRecord
                Dim lastRecord As Integer = .DataSource.LastRecord
                ' Each single-record Execute must produce a new document; Word makes it active,
                ' and the loop below reads it back from there.
                .Destination = WdMailMergeDestination.wdSendToNewDocument
                Try
                    ' For example, records 3 to 5 of "Letter.docx" produce Letter_3.docx,
                    ' Letter_4.docx and Letter_5.docx in the MailMerge folder, queued under keys
                    ' 3, 4 and 5.
                    For record As Integer = firstRecord To lastRecord
                        ' The key is read from the record before the range is narrowed to that
                        ' record.
                        .DataSource.ActiveRecord = record
                        Dim key As String = .DataSource.DataFields(keyField).Value
                        .DataSource.FirstRecord = record
                        .DataSource.LastRecord = record
                        .Execute(missing)
                        Dim merged As Document = mergeDocument.Application.ActiveDocument
                        Dim fileName As String = baseName & "_" & record & extension
                        Dim fullName As Object = Path.Combine(folder, fileName)
                        merged.SaveAs(fullName)
                        ' Word adds its default extension to a name without one.
                        fileName = merged.Name
                        ' The merged copy is closed without saving again; only its file on disk is
                        ' kept.
                        merged.Close(doNotSave)
                        _mailMergeDocumentDictionary.Add(record, New FileDetail With {.Filename = fileName, .FilePath = folder, .FileExtension = Path.GetExtension(fileName), .MailMergeAcctResID = key})
                    Next
                Finally
                    .DataSource.FirstRecord = firstRecord
                    .DataSource.LastRecord = lastRecord
                End Try
            End With
            ' Makes the main merge document active again after the merged copies were active.
            mergeDocument.Activate()
            ' Each copy is saved from its merged file, not from the active document.
            saveDocumentParameters.DocumentAttachmentDataPreparedEarly = True
        End Sub

        ''' <summary>
        ''' Takes the first queued copy, points the save parameters at its file and removes it from
        ''' the queue, so each call prepares the next copy.
        ''' </summary>
        Friend Sub MapMailMergeDataIntoDocumentData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters)
            Try
                If _mailMergeDocumentDictionary IsNot Nothing Then 'safety test
                    For Each kvp As KeyValuePair(Of Object, FileDetail) In _mailMergeDocumentDictionary
                        Dim acctCode As Object = kvp.Value.MailMergeAcctResID
                        ' The stored key becomes a Guid, an Int32 or a string, whichever it parses
                        ' as; "42" gives 42.
                        If StringUtil.IsGUID(acctCode) Then
                            Dim accountGuid As New System.Guid(acctCode.ToString)
                            acctCode = accountGuid
                        ElseIf StringUtil.IsInteger(acctCode) Then
                            acctCode = Convert.ToInt32(acctCode.ToString)
                        Else
                            acctCode = kvp.Value.MailMergeAcctResID.ToString
                        End If

                        'need to handle both crm and hrm case
                        If uiHelper(By.Index, 3) = MailMergeGroups.CRM AndAlso saveDocumentParameters.Data.TypeDefinition.UseAccount > 0 Then
                            If Not String.IsNullOrEmpty(acctCode.ToString) Then
                                saveDocumentParameters.Data.AccountID = acctCode
                            End If
                        ElseIf uiHelper(By.Index, 3) = MailMergeGroups.HRM AndAlso saveDocumentParameters.Data.TypeDefinition.UseResource > 0 Then
                            saveDocumentParameters.Data.ResourceID = CInt(acctCode)
                        End If

                        Dim detail As FileDetail = kvp.Value

                        If saveDocumentParameters.SaveAsDocumentBody Then
                            saveDocumentParameters.Data.DocumentBody = detail
                        Else
                            ' An attachment save carries exactly this one copy.
                            saveDocumentParameters.Data.Attachments.Clear()
                            saveDocumentParameters.Data.Attachments.Add(detail)
                        End If

                        Dim fileName As String = detail.Filename
                        Dim filePath As String = detail.FilePath
                        saveDocumentParameters.FileName = fileName
                        saveDocumentParameters.FilePath = filePath

                        Dim filePath2 As String = filePath

                        If Not filePath2.EndsWith("\") Then
                            filePath2 = filePath2 & "\"
                        End If

                        ' "Letter_3.docx" in folder F gives F\Letter_3_files\. A trailing "Copy"
                        ' in the base name is dropped first.
                        Dim baseName As String = Path.GetFileNameWithoutExtension(fileName).Trim
                        If baseName.EndsWith("Copy") Then
                            baseName = Left(baseName, baseName.Length - 4)
                        End If

                        saveDocumentParameters.FileItemFolderPath = Path.Combine(filePath2, baseName & "_files\")

                        ' Changing the dictionary invalidates the running enumerator, so the loop
                        ' has to exit right after removing the entry.
                        _mailMergeDocumentDictionary.Remove(kvp.Key)

                        Exit For

                    Next
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region


    End Class

End Namespace
