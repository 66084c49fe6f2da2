' Implements the PowerPoint side of the document-save workflow through IOfficeDocumentHelper,
' working on the active presentation that OfficeUIHelper exposes. Per-document state lives in the
' helper's indexed data under the DataFields.DocumentData slot, which RetrieveDocumentData creates
' lazily and the update, delete and saved-state checks read or replace. BeforeShowSaveAsForm calls
' CheckAttachments, which calls SavePhysicalFile to write the presentation to disk and then
' measures the file against the configured size limit. PrepareDocumentData fills an empty subject
' from the file name, the first slide's title or the presentation name. Most of the remaining
' hooks return fixed values without touching the presentation.
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.OfficeModel.DocumentModel.Interfaces
Imports BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper
Imports System.IO
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Exceptions

Namespace OfficeModel.DocumentModel
    Public Class PowerPointDocumentHelper
        Implements IOfficeDocumentHelper

        ''' <summary>
        ''' Shared by every instance of the class; the constructor creates it the first time and
        ''' later instances reuse the same dictionary.
        ''' </summary>
        Private Shared _documentDataList As Dictionary(Of PowerPoint.Presentation, DocumentData) = Nothing

        ''' <summary>
        ''' Names the single data slot this helper uses; its ToString value is also the key checked
        ''' in uiHelper.Data by DeleteDocumentData and IsSaveToServer.
        ''' </summary>
        Enum DataFields
            DocumentData
        End Enum

        Public Sub New()
            ' Only the first construction allocates the dictionary, so entries added through one
            ' instance stay visible to all others.
            If _documentDataList Is Nothing Then
                _documentDataList = New Dictionary(Of PowerPoint.Presentation, DocumentData)
            End If
        End Sub

        ''' <summary>
        ''' Retrieve implementation specific document data.
        ''' </summary>
        Public Function RetrieveDocumentData(ByRef uiHelper As OfficeUIHelper) As DocumentData Implements IOfficeDocumentHelper.RetrieveDocumentData
            ' Creates the data on first access with document type auto-retrieval switched on, so
            ' callers get a stored object instead of Nothing on the first call.
            If uiHelper(DataFields.DocumentData) Is Nothing Then
                Dim documentData As New DocumentData
                documentData.EnableDocumentTypeAutoRetrieval = True
                uiHelper(DataFields.DocumentData) = documentData
            End If
            Return uiHelper(DataFields.DocumentData)
        End Function

        ''' <summary>
        ''' Update implementation specific document data.
        ''' </summary>
        Public Function UpdateDocumentData(ByRef uiHelper As OfficeUIHelper, data As DocumentData) As Boolean Implements IOfficeDocumentHelper.UpdateDocumentData
            ' Replaces whatever is stored, including with Nothing, and reports success
            ' unconditionally.
            uiHelper(DataFields.DocumentData) = data
            Return True
        End Function

        Public Function DeleteDocumentData(ByRef uiHelper As OfficeUIHelper) As Boolean Implements IOfficeDocumentHelper.DeleteDocumentData
            ' Removes the entry by its enum-name key; the result is True whether or not an entry
            ' existed.
            If uiHelper.Data.ContainsKey(DataFields.DocumentData.ToString) Then
                uiHelper.Data.Remove(DataFields.DocumentData.ToString)
            End If
            Return True
        End Function

        ''' <summary>
        ''' Check if the document is saved to Synergy.
        ''' </summary>
        Public Function IsSaveToServer(ByRef uiHelper As OfficeUIHelper) As Boolean Implements IOfficeDocumentHelper.IsSaveToServer
            ' Gives False when Data is Nothing, when the key is absent or when the stored value is
            ' Nothing; only a present DocumentData object reports its own saved flag.
            If uiHelper.Data IsNot Nothing AndAlso uiHelper.Data.ContainsKey(DataFields.DocumentData.ToString) Then
                If uiHelper(DataFields.DocumentData) IsNot Nothing Then
                    Dim data As DocumentData = uiHelper(DataFields.DocumentData)
                    Return data.IsSavedToSynergy
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Get default document type for first time.
        ''' </summary>
        Public Function GetDefaultDocumentType(ByRef uiHelper As OfficeUIHelper) As Integer Implements IOfficeDocumentHelper.GetDefaultDocumentType
            ' Comes straight from the PowerPoint settings; uiHelper is not consulted.
            Return OfficeCore.Setting.MSPowerPoint.DefaultDocumentType
        End Function

        ''' <summary>
        ''' Save attachment physical file into temporary disc.
        ''' </summary>
        Public Function SavePhysicalFile(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters, Optional ByRef fileName As String = "", Optional ByRef filePath As String = "", Optional ByRef fileFolderPath As String = "",
                                         Optional ByVal saveInTemporaryFolder As Boolean = True) As Boolean Implements IOfficeDocumentHelper.SavePhysicalFile
            ' Writes the active presentation to disk either in place with Save or to a new
            ' location with SaveAs, then reports where it ended up through the ByRef fileName and
            ' filePath; fileFolderPath is always returned empty.
            Try
                fileFolderPath = String.Empty

                Dim hasBeenSave As Boolean = False
                Dim presentation As PowerPoint.Presentation = uiHelper.GetActiveItem
                Dim presentationName As String = presentation.Name
                Dim presentationFullName As String = presentation.FullName
                Dim presentationExtension As String = Path.GetExtension(presentationFullName)

                ' A full name without an extension, as with a presentation that has no file behind
                ' it, skips the in-place decision and goes straight to SaveAs.
                Dim hasValidExtension As Boolean = Not String.IsNullOrEmpty(IO.Path.GetFullPath(presentationFullName)) AndAlso Path.HasExtension(presentationFullName)
                If hasValidExtension Then
                    Dim internetCacheFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)
                    ' A file in the internet cache forces the temporary-folder route; a file
                    ' outside the user temp folder is saved in place; a file inside the user temp
                    ' folder keeps the caller's flag.
                    If presentationFullName.Contains(internetCacheFolder) Then
                        saveInTemporaryFolder = True
                    ElseIf Not FileUtil.IsFileSaveInUserTemporaryFolder(presentationFullName) Then
                        saveInTemporaryFolder = False
                    End If

                    'Make sure document do not set to ReadOnly before proceed to save file
                    If presentation.ReadOnly Then
                        ' A read-only presentation cannot be saved in place, so it always goes
                        ' through SaveAs, overriding the decisions above.
                        saveInTemporaryFolder = True
                    End If

                    If Not saveInTemporaryFolder Then
                        ' Returning False here leaves fileName and filePath untouched, and
                        ' CheckAttachments then skips its size check and reports success.
                        If presentationName.Length > Constants.DOCUMENT_ATTACHMENT_FILENAME_MAXIMUM_SUPPORT_LENGTH Then Return False
                        presentation.Save()
                        hasBeenSave = True
                    End If
                End If

                ' Reached when the full name had no extension or the temporary-folder route was
                ' chosen.
                If Not hasBeenSave Then
                    'Prepare filename & its filepath
                    If saveDocumentParameters.SaveMethod = Common.SaveMethod.SaveAs AndAlso saveDocumentParameters.SaveAsMode <> SaveAsModes.ExistingDocument Then
                        fileName = GetValidAttachmentFilenameFromDocumentSubject(saveDocumentParameters, filePath)
                    End If

                    ' Falls back to the presentation name and then to a fixed placeholder so
                    ' SaveAs always receives some name.
                    If String.IsNullOrEmpty(fileName) Then
                        fileName = presentation.Name
                    End If
                    If String.IsNullOrEmpty(fileName) Then fileName = "(No attachment filename)"

                    'Prepare file extension
                    If Not FileUtil.HasValidFileExtension(fileName) AndAlso Not String.IsNullOrEmpty(presentationExtension) Then
                        fileName = fileName & presentationExtension
                    End If

                    ' Saves in the default format with the embed-fonts option set to mixed;
                    ' afterwards the open presentation points at the new file, which changes which
                    ' branch a later call takes.
                    presentation.SaveAs(filePath & fileName, PowerPoint.PpSaveAsFileType.ppSaveAsDefault, Core.MsoTriState.msoTriStateMixed)
                End If

                ' Re-read for both branches so the outputs describe the file actually on disk,
                ' e.g. "C:\Docs\Deck.pptx" yields filePath "C:\Docs\" and fileName "Deck.pptx".
                presentationFullName = presentation.FullName
                filePath = Path.GetDirectoryName(presentationFullName)
                ' The trailing backslash lets callers build the full path by plain concatenation,
                ' as CheckAttachments does.
                If Not filePath.EndsWith("\") Then filePath &= "\"
                fileName = Path.GetFileName(presentationFullName)

                Return True

            Catch ex As Exception
                ' Any failure from the COM calls or path handling propagates to the caller.
                Throw ex
            End Try
        End Function

        Public Function CheckAllowSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData, saveMethod As Common.SaveMethod) As Boolean Implements IOfficeDocumentHelper.CheckAllowSave
            ' Only requires an active document; data and saveMethod do not affect the outcome, and
            ' a missing document shows a localized "Document: Required" error.
            If uiHelper.HasActiveDocument Then Return True
            OfficeUIHelper.ShowMessage(OfficeCore.Term.String("07226", "Document") + ": " + OfficeCore.Term.String("22140", "Required"), OfficeUIHelper.MessageType.Error)
            Return False
        End Function

        Public Function GetDefaultSaveDocumentParameters(ByRef uiHelper As OfficeUIHelper) As SaveDocumentParameters Implements IOfficeDocumentHelper.GetDefaultSaveDocumentParameters
            ' Defaults to a quick save into a new document as an attachment, with body saving
            ' disabled and hidden; Data stays Nothing, so callers must set it before
            ' PrepareDocumentData reads Data.Subject.
            Dim saveDocumentParams As New SaveDocumentParameters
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
                .Data = Nothing
            End With

            Return saveDocumentParams
        End Function

        Public Function GetAttachmentsList(ByRef uiHelper As OfficeUIHelper, fileFolderPath As String, ByRef saveDocumentParams As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.GetAttachmentsList
            ' PowerPoint gathers no extra attachments, so the list is left as is.
            Return True
        End Function

        ''' <summary>
        ''' Check attachment file total size.
        ''' </summary>
        Public Function CheckAttachments(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters, checkSize As Boolean, Optional throwException As Boolean = False) As Boolean Implements IOfficeDocumentHelper.CheckAttachments
            'if the document is saved as body, there is no need to set attachment
            If (saveDocumentParameters.SaveAsDocumentBody) Then Return True

            ' A limit of zero means no size check and no file is written; checkSize itself is not
            ' consulted.
            If (OfficeCore.Setting.MaximumDocumentAttachmentSize <> 0) Then
                ' The resolved file name and folder are written back into saveDocumentParameters,
                ' so the size check and later steps see the file that was actually saved.
                If SavePhysicalFile(uiHelper, saveDocumentParameters, saveDocumentParameters.FileName, saveDocumentParameters.FilePath, saveDocumentParameters.FileItemFolderPath) Then
                    Dim fileInfo As New IO.FileInfo(saveDocumentParameters.FilePath & saveDocumentParameters.FileName)
                    ' For example, with a limit of 5,000,000 bytes a 6,200,000-byte file fails,
                    ' either throwing or showing the message depending on throwException.
                    If (fileInfo.Length > OfficeCore.Setting.MaximumDocumentAttachmentSize) Then
                        If (throwException) Then
                            Throw New OfficeApplicationException(OfficeCore.Term.String(36352, "Attachment exceeds maximum file size!"))
                        Else
                            OfficeUIHelper.ShowMessage(OfficeCore.Term.String(36352, "Attachment exceeds maximum file size!"), OfficeUIHelper.MessageType.Error)
                        End If
                        Return False
                    End If
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' Preparing document data before saving it as attachment.
        ''' </summary>
        ''' <param name="uiHelper">Active OfficeUIHelper object.</param>
        Function PrepareDocumentData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.PrepareDocumentData
            ' Fills Data.Subject only when it is empty, trying the file name, then the first
            ' slide's title, then the presentation name, then a fixed "(No subject)".
            If uiHelper Is Nothing Then
                Throw New ArgumentNullException("uiHelper")
            End If

            Dim documentDataSubject As String
            Dim documentData As PowerPoint.Presentation

            Try
                If String.IsNullOrEmpty(saveDocumentParameters.Data.Subject) Then
                    documentData = uiHelper.GetActiveItem
                    documentDataSubject = String.Empty
                    With documentData
                        If Path.HasExtension(.Name) Then
                            ' A file sitting in the user temp folder that has not been saved to
                            ' Synergy gives no subject, so the title placeholder gets a chance
                            ' instead.
                            If (FileUtil.IsFileSaveInUserTemporaryFolder(.FullName) AndAlso Not saveDocumentParameters.Data.IsSavedToSynergy) Then
                                documentDataSubject = String.Empty
                            Else
                                documentDataSubject = Path.GetFileNameWithoutExtension(.FullName)
                            End If
                        End If

                        ' Only consulted when the file name gave nothing and the first slide has
                        ' placeholders.
                        If String.IsNullOrEmpty(documentDataSubject) AndAlso .Slides(1) IsNot Nothing AndAlso .Slides(1).Shapes.Placeholders.Count > 0 Then
                            Dim slideShape As PowerPoint.Shape
                            Dim slideSubject As String = String.Empty

                            For Each slideShape In .Slides(1).Shapes.Placeholders
                                Select Case slideShape.PlaceholderFormat.Type
                                    ' The first title-type placeholder found wins; later titles on
                                    ' the slide are ignored.
                                    Case PowerPoint.PpPlaceholderType.ppPlaceholderTitle, PowerPoint.PpPlaceholderType.ppPlaceholderCenterTitle, PowerPoint.PpPlaceholderType.ppPlaceholderVerticalTitle
                                        slideSubject = slideShape.TextFrame.TextRange.Text.Trim
                                        Exit For
                                End Select
                            Next

                            If Not String.IsNullOrEmpty(slideSubject) Then
                                ' The cleaned title is cut to the subject length limit and trimmed
                                ' again, since cutting can leave trailing spaces.
                                slideSubject = DocumentHelper.GetValidDocumentSubject(slideSubject)
                                documentDataSubject = Left(slideSubject, Constants.DOCUMENT_SUBJECT_MAXIMUM_SUPPORT_LENGTH).Trim
                            End If
                        End If

                        If String.IsNullOrEmpty(documentDataSubject) Then
                            documentDataSubject = .Name
                        End If

                        If String.IsNullOrEmpty(documentDataSubject) Then
                            documentDataSubject = "(No subject)"
                        End If
                    End With

                    ' Truncation is repeated because the presentation-name fallback was not
                    ' limited earlier.
                    saveDocumentParameters.Data.Subject = Left(documentDataSubject, Constants.DOCUMENT_SUBJECT_MAXIMUM_SUPPORT_LENGTH)
                End If

                Return True
            Catch ex As Exception
                ' Any exception, such as from reading the first slide, falls back to the fixed
                ' subject so the save can continue.
                saveDocumentParameters.Data.Subject = "(No subject)"
            End Try

            ' The method reports success on every path that returns.
            Return True
        End Function

        ''' <summary>
        ''' Performing additional logic of document in and around S_AFTER_SHOW_SAVE_AS_FORM.
        ''' </summary>
        Public Function AfterShowSaveAsForm(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.AfterShowSaveAsForm
            Return True
        End Function

        ''' <summary>
        ''' Performing additional logic of document in and around S_BEFORE_SHOW_SAVE_AS_FORM.
        ''' </summary>
        Public Function BeforeShowSaveAsForm(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.BeforeShowSaveAsForm
            ' Runs the size check without throwing, so an oversized file shows a message and
            ' returns False; it also writes the presentation to disk before the form appears.
            Return CheckAttachments(uiHelper, saveDocumentParameters, True)
        End Function

        ''' <summary>
        ''' Apply QuickSave template.
        ''' </summary>
        Public Function GetQuickSaveTemplate(ByRef uiHelper As OfficeUIHelper) As Dictionary(Of String, Object) Implements IOfficeDocumentHelper.GetQuickSaveTemplate
            Try
                ' Returns the PowerPoint quick-save template's Props; a missing template or any
                ' exception gives Nothing.
                If OfficeCore.Setting.QuickSaveTemplate(Personalization.QuickSaveDefaultType.MSPowerPoint) IsNot Nothing Then Return OfficeCore.Setting.QuickSaveTemplate(Personalization.QuickSaveDefaultType.MSPowerPoint).Props
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Performing additional logic of document before document is saved.
        ''' </summary>
        Public Function Saving(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.Saving
            Dim customProperties As ItemCustomProperties
            ' Despite its name the variable holds the active presentation, whose custom properties
            ' receive the document data.
            Dim mailItem As PowerPoint.Presentation = uiHelper.GetActiveItem
            customProperties = New ItemCustomProperties(mailItem)

            DocumentHelper.SetDocumentCustomProperties(customProperties, data)

            Return True
        End Function

        Public Function RePerformAccountMapping(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.RePerformAccountMapping
            ' PowerPoint performs no account remapping, so this always reports False.
            Return False
        End Function

        ''' <summary>
        ''' Set up document CustomProperties against given ItemCustomProperties object.
        ''' </summary>
        ''' <param name="uiHelper">Active OfficeUIHelper object.</param>
        ''' <param name="data">Document data object.</param>
        Function SetDocumentCustomProperties(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.SetDocumentCustomProperties
            Return True
        End Function

        ''' <summary>
        ''' Performing additional logic of document before Save is processed.
        ''' </summary>
        Public Function BeforeSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.BeforeSave
            Return True
        End Function

        ''' <summary>
        ''' Performing additional logic of document after Save is processed.
        ''' </summary>
        Public Function AfterSave(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.AfterSave
            Return True
        End Function

        Public Function PopulateDataForQuickSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean Implements IOfficeDocumentHelper.PopulateDataForQuickSave
            Return True
        End Function

        Public Function ConvertToHtmlDocument(uiHelper As OfficeUIHelper, filename As String, filePath As String, fileFolderPath As String) As String Implements IOfficeDocumentHelper.ConvertToHtmlDocument
            Return String.Empty
        End Function

        Public Function QueueUpSave(ByRef uiHelper As OfficeUIHelper, saveDocumentParameters As SaveDocumentParameters) As Boolean Implements IOfficeDocumentHelper.QueueUpSave
            Return True
        End Function

        ''' <summary>
        ''' The getter always returns Nothing and the setter discards its value, so no save delegate
        ''' is ever kept.
        ''' </summary>
        Public Property SaveDocumentDelegate As DocumentHelper.SaveDocumentDelegate Implements IOfficeDocumentHelper.SaveDocumentDelegate
            Get
                Return Nothing
            End Get
            Set(value As DocumentHelper.SaveDocumentDelegate)

            End Set
        End Property

        Public ReadOnly Property isSaveNextDocumentCopy As Boolean Implements IOfficeDocumentHelper.isSaveNextDocumentCopy
            Get
                ' No copy logic applies to PowerPoint, matching the empty copy methods below.
                Return False
            End Get
        End Property

        Public Sub PerformSaveDocumentCopiesLogic(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) Implements IOfficeDocumentHelper.PerformSaveDocumentCopiesLogic
        End Sub

        Public Sub PrepareSaveDocumentCopiesData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As SaveDocumentParameters) Implements IOfficeDocumentHelper.PrepareSaveDocumentCopiesData
        End Sub

        Public Function OpenPhysicalFile(uiHelper As OfficeUIHelper, filePath As String) As Boolean Implements IOfficeDocumentHelper.OpenPhysicalFile
            Try
                Dim wordApp As PowerPoint.Application = uiHelper.GetActiveApplication
                ' Opens the file editable, titled and without a window, so NewWindow is needed to
                ' display it; errors propagate to the caller.
                Dim wordDoc As PowerPoint.Presentation = wordApp.Presentations.Open(filePath, Core.MsoTriState.msoFalse, Core.MsoTriState.msoFalse, Core.MsoTriState.msoFalse)
                wordDoc.NewWindow()
            Catch ex As Exception
                Throw ex
            End Try
            Return True
        End Function

        Public Function ViewDocument(ByRef uiHelper As OfficeUIHelper) As Boolean Implements IOfficeDocumentHelper.ViewDocument
            ' Viewing is not handled for PowerPoint and is always reported as not done.
            Return False
        End Function
    End Class
End Namespace
