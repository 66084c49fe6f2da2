' Implements the Excel side of the document-save interface. Per-window DocumentData is kept in the
' UI helper's data store. The active workbook is saved to disk so it can serve as the attachment,
' its size is checked, a default subject is filled in, and custom properties are written into the
' workbook. BeforeShowSaveAsForm runs CheckAttachments, which calls SavePhysicalFile, and many
' other interface members just return fixed values. A separate shared routine copies the active
' workbook into a new Excel instance, saves it as a temporary .xls file and posts its bytes to an
' import page in a browser form, which NavigatingAction closes when the page signals completion.
Imports Microsoft.Office.Core
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Exceptions
Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.Personalization
Imports BrimeDor.Office.OfficeModel.DocumentModel.Interfaces
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data

Namespace OfficeModel.DocumentModel
    ''' <summary>
    ''' Apart from the two shared fields, instances hold no state, so any number can be created and
    ''' they all see the same dictionary.
    ''' </summary>
    Public Class ExcelDocumentHelper
        Implements IOfficeDocumentHelper
        ''' <summary>
        ''' Shared by every instance and keyed by workbook; it is created by the first constructor
        ''' call and kept for the life of the process.
        ''' </summary>
        Private Shared _documentDataList As Dictionary(Of Microsoft.Office.Interop.Excel.Workbook, DocumentData) = Nothing

        ''' <summary>
        ''' Creates the shared dictionary only when it does not exist yet, so later instances reuse
        ''' the same one.
        ''' </summary>
        Public Sub New()
            If _documentDataList Is Nothing Then
                _documentDataList = New Dictionary(Of Microsoft.Office.Interop.Excel.Workbook, DocumentData)
            End If
        End Sub

        ''' <summary>
        ''' Names the slot in the UI helper's data store; its text form from ToString is the key
        ''' checked directly in uiHelper.Data.
        ''' </summary>
        Public Enum DataFields
            DocumentData
        End Enum

        ''' <summary>
        ''' Creates the data lazily: the first call stores a new DocumentData with automatic
        ''' document-type retrieval enabled, and later calls return that same stored object, so
        ''' changes a caller makes to it persist in the helper.
        ''' </summary>
        Public Function RetrieveDocumentData(ByRef uiHelper As OfficeUIHelper) As BrimeDor.Office.OfficeModel.DocumentModel.Data.DocumentData Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.RetrieveDocumentData
            Dim data As DocumentData

            If uiHelper(DataFields.DocumentData) Is Nothing Then
                data = New DocumentData
                data.EnableDocumentTypeAutoRetrieval = True
                uiHelper(DataFields.DocumentData) = data
            End If

            Return uiHelper(DataFields.DocumentData)
        End Function

        ''' <summary>
        ''' Replaces whatever is stored, including with Nothing, and always reports success.
        ''' </summary>
        Public Function UpdateDocumentData(ByRef uiHelper As OfficeUIHelper, ByVal data As BrimeDor.Office.OfficeModel.DocumentModel.Data.DocumentData) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.UpdateDocumentData
            uiHelper(ExcelDocumentHelper.DataFields.DocumentData) = data
            Return True
        End Function

        ''' <summary>
        ''' Removing a key that is not there is not an error, so this returns True in both cases.
        ''' </summary>
        Public Function DeleteDocumentData(ByRef uiHelper As OfficeUIHelper) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.DeleteDocumentData
            If uiHelper.Data.ContainsKey(DataFields.DocumentData.ToString) Then
                uiHelper.Data.Remove(DataFields.DocumentData.ToString)
            End If

            Return True
        End Function

        Public Function IsSaveToServer(ByRef uiHelper As OfficeUIHelper) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.IsSaveToServer
            ' Each guard must hold before the cast: no data store, no key or a Nothing value all
            ' lead to False instead of an exception.
            If uiHelper.Data IsNot Nothing AndAlso uiHelper.Data.ContainsKey(DataFields.DocumentData.ToString) AndAlso uiHelper(DataFields.DocumentData) IsNot Nothing Then
                Dim data As DocumentData = CType(uiHelper(DataFields.DocumentData), DocumentData)
                Return data.IsSavedToSynergy
            End If

            Return False
        End Function

        ''' <summary>
        ''' Ignores uiHelper and returns the Excel default from the settings.
        ''' </summary>
        Public Function GetDefaultDocumentType(ByRef uiHelper As OfficeUIHelper) As Integer Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.GetDefaultDocumentType
            Return OfficeCore.Setting.MSExcel.DefaultDocumentType
        End Function


        ''' <summary>
        ''' Saving attached file of document to temporary folder for getting the saved file's info like filename, path etc. propeties.
        ''' </summary>
        ''' <param name="uiHelper">Object UI helper which encapsulates the specific information of MS Excel document</param>
        ''' <param name="fileName">File name which is used to save after used document is saved</param>
        ''' <param name="filePath">Path of physical file which is used to save after used document is saved</param>
        ''' <returns>Returns true if successfully saved</returns>
        ''' <remarks>By default Excel document is saved into User's temporary folder</remarks>
        Public Function SavePhysicalFile(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters, Optional ByRef fileName As String = "", Optional ByRef filePath As String = "", Optional ByRef fileFolderPath As String = "", Optional ByVal saveInTemporaryFolder As Boolean = True) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.SavePhysicalFile

            Dim OfficeDocument As Microsoft.Office.Interop.Excel.Workbook
            Dim OfficeDocName As String
            Dim originalFilePath As String
            Dim fileAttachmentIsDocumentItselfAlready As Boolean
            Dim typeExtension As String

            Try
                ' The caller's variable is cleared at once, so it ends up empty even when the
                ' method returns False early.
                fileFolderPath = String.Empty

                fileAttachmentIsDocumentItselfAlready = False

                OfficeDocument = uiHelper.GetActiveItem
                OfficeDocName = OfficeDocument.Name
                ' For a workbook that was never saved, FullName is just its window name such as
                ' "Book1", which has no extension, so the disk checks below are skipped and the
                ' workbook goes through SaveAs.
                originalFilePath = OfficeDocument.FullName

                typeExtension = IO.Path.GetExtension(originalFilePath)
                ' Decides whether the workbook's own file on disk can be used as the attachment
                ' instead of a fresh copy.
                If Not String.IsNullOrEmpty(IO.Path.GetFullPath(originalFilePath)) AndAlso IO.Path.HasExtension(originalFilePath) Then
                    Dim internetCachePath As String = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)

                    ' A file opened from the internet cache is always copied, whatever the caller
                    ' asked for.
                    If originalFilePath.Contains(internetCachePath) Then
                        saveInTemporaryFolder = True
                    Else
                        ' A file outside the user's temp folder is used in place; a file inside it
                        ' keeps the caller's saveInTemporaryFolder value.
                        If Not Utils.FileUtil.IsFileSaveInUserTemporaryFolder(originalFilePath) Then
                            saveInTemporaryFolder = False
                        End If
                    End If

                    ' A read-only workbook cannot be saved over its own file, so it is always
                    ' copied through SaveAs.
                    If OfficeDocument.ReadOnly Then
                        saveInTemporaryFolder = True
                    End If

                    If Not saveInTemporaryFolder Then
                        ' A name longer than the supported maximum makes the method return False
                        ' without saving, leaving fileName and filePath as passed in.
                        If OfficeDocName.Length > Constants.DOCUMENT_ATTACHMENT_FILENAME_MAXIMUM_SUPPORT_LENGTH Then
                            Return False
                        End If

                        ' Saving only when there are unsaved changes keeps the file on disk equal
                        ' to what is open without a needless write.
                        If Not OfficeDocument.Saved Then
                            OfficeDocument.Save()
                        End If

                        ' Marks the workbook's own file as the attachment so the SaveAs branch
                        ' below is skipped.
                        fileAttachmentIsDocumentItselfAlready = True
                    End If
                End If

                If Not fileAttachmentIsDocumentItselfAlready Then
                    ' Only a SaveAs with a mode other than ExistingDocument takes its name from
                    ' the document subject; other cases keep the caller's fileName.
                    If saveDocumentParameters.SaveMethod = SaveMethod.SaveAs Then
                        If saveDocumentParameters.SaveAsMode <> SaveAsModes.ExistingDocument Then
                            fileName = DocumentHelper.GetValidAttachmentFilenameFromDocumentSubject(saveDocumentParameters, filePath)
                        End If
                    End If

                    ' Fallbacks in order: the subject-derived or passed name, then the workbook
                    ' name, then a fixed placeholder.
                    If String.IsNullOrEmpty(fileName) Then
                        fileName = OfficeDocument.Name
                    End If

                    If String.IsNullOrEmpty(fileName) Then
                        fileName = "(No attachment filename)"
                    End If

                    ' Restores the original extension when the name lacks a valid one, so a
                    ' subject-derived "Budget" from a ".xlsx" workbook becomes "Budget.xlsx"; an
                    ' unsaved workbook has no extension to add.
                    If Not Utils.FileUtil.HasValidFileExtension(fileName) AndAlso Not String.IsNullOrEmpty(typeExtension) Then
                        fileName &= typeExtension
                    End If

                    ' Alerts are turned off so SaveAs overwrites an existing file without
                    ' prompting the user.
                    OfficeDocument.Application.DisplayAlerts = False
                    ' filePath and fileName are joined directly, so filePath must be empty or end
                    ' with a backslash; after SaveAs the open workbook refers to the new file.
                    OfficeDocument.SaveAs(filePath & fileName, Password:="", WriteResPassword:="", ReadOnlyRecommended:=False, CreateBackup:=False, AccessMode:=Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange)
                    OfficeDocument.Application.DisplayAlerts = True
                End If

                ' Reads the location back from the workbook so both branches report where the file
                ' really is, e.g. "C:\Docs\Plan.xlsx" gives filePath "C:\Docs\" and fileName
                ' "Plan.xlsx".
                originalFilePath = OfficeDocument.FullName
                filePath = IO.Path.GetDirectoryName(originalFilePath)
                ' GetDirectoryName returns no trailing separator except for a drive root, and
                ' callers append fileName directly to filePath.
                If Not filePath.EndsWith("\") Then
                    filePath &= "\"
                End If
                fileName = IO.Path.GetFileName(originalFilePath)

                Return True

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Function CheckAllowSave(ByRef uiHelper As OfficeUIHelper, ByRef data As BrimeDor.Office.OfficeModel.DocumentModel.Data.DocumentData, ByVal saveMethod As BrimeDor.Office.Common.SaveMethod) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.CheckAllowSave
            ' The only requirement is an active document; data and saveMethod are not consulted.
            If uiHelper.HasActiveDocument Then
                Return True
            End If

            ' The error text is built from two translated terms, with the second argument as the
            ' fallback text.
            OfficeUIHelper.ShowMessage(OfficeCore.Term.String("07226", "Document") & ": " & OfficeCore.Term.String("22140", "Required"), OfficeUIHelper.MessageType.Error, False)
            Return False
        End Function

        ''' <summary>
        ''' Builds a new parameter object on each call: a quick save of a new document, stored as an
        ''' attachment and never as the body.
        ''' </summary>
        Public Function GetDefaultSaveDocumentParameters(ByRef uiHelper As OfficeUIHelper) As BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper.SaveDocumentParameters Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.GetDefaultSaveDocumentParameters
            Dim result As New DocumentHelper.SaveDocumentParameters

            With result
                'get current document properties
                .SaveMethod = SaveMethod.QuickSave
                .SaveAsMode = SaveAsModes.NewDocument
                .SaveAsDocumentBody = False

                'get saving parameters
                .AllowSaveAsExistingDocument = True
                .AllowSaveAsNewDocument = True
                .AllowSaveAsBody = False
                .AllowSaveAsAttachment = True

                ' Empty strings and an empty list let later steps append to them without checking
                ' for Nothing.
                .FilePath = String.Empty
                .FileName = String.Empty
                .FileItemFolderPath = String.Empty
                .Attachments = New List(Of FileDetail)

                'show controls
                .ShowDocumentSaveAsModeControl = True
                .ShowSaveAsBodyOrAttachmentControl = False
                .ShowMainDocumentControl = True
                .ShowPublishAsControl = True
                .ShowAccountControl = True
                .ShowResourceControl = True
                .ShowFollowUpControl = True
                .ShowSaveAsDraftButton = True

                .ShowKnownRecipientsLinkLabel = False

                ' Data starts as Nothing, so it must be assigned before PrepareDocumentData, which
                ' reads Data.Subject.
                .Data = Nothing
            End With

            Return result
        End Function

        ''' <summary>
        ''' Reports success without changing the parameters.
        ''' </summary>
        Public Function GetAttachmentsList(ByRef uiHelper As OfficeUIHelper, ByVal fileFolderPath As String, ByRef saveDocumentParams As BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper.SaveDocumentParameters) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.GetAttachmentsList
            Return True
        End Function

        Public Function CheckAttachments(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters, ByVal checkSize As Boolean, Optional ByVal throwException As Boolean = False) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.CheckAttachments
            Dim fileInfo As IO.FileInfo

            ' Nothing is checked when the document is saved as the body.
            If saveDocumentParameters.SaveAsDocumentBody Then
                Return True
            End If

            'check file size
            If OfficeCore.Setting.MaximumDocumentAttachmentSize <> 0 AndAlso SavePhysicalFile(uiHelper, saveDocumentParameters, saveDocumentParameters.FileName, saveDocumentParameters.FilePath, saveDocumentParameters.FileItemFolderPath, True) Then
                fileInfo = New IO.FileInfo(saveDocumentParameters.FilePath & saveDocumentParameters.FileName)
                ' Compares the length in bytes with the setting: a maximum of 1000000 and a file
                ' of 1200000 bytes fails the check.
                If fileInfo.Length > OfficeCore.Setting.MaximumDocumentAttachmentSize Then
                    ' throwException chooses between raising the error and showing it in a message
                    ' box; if SavePhysicalFile returned False the size is never read and True is
                    ' returned.
                    If throwException Then
                        Throw New OfficeApplicationException(OfficeCore.Term.String(36352, "Attachment exceeds maximum file size!"))
                    End If

                    OfficeUIHelper.ShowMessage(OfficeCore.Term.String(36352, "Attachment exceeds maximum file size!"), OfficeUIHelper.MessageType.Error, False)
                    Return False
                End If
            End If

            Return True
        End Function

        Public Function AfterShowSaveAsForm(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.AfterShowSaveAsForm
            Return True
        End Function

        Public Function BeforeShowSaveAsForm(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.BeforeShowSaveAsForm
            ' Runs the size check in message-box mode, so showing the form also saves the workbook
            ' whenever a maximum size is set.
            Return CheckAttachments(uiHelper, saveDocumentParameters, True, False)
        End Function

        Public Function GetQuickSaveTemplate(ByRef uiHelper As OfficeUIHelper) As Dictionary(Of String, Object) Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.GetQuickSaveTemplate
            Try
                ' Any error while reading the settings is swallowed and gives Nothing, the same
                ' result as having no template.
                If OfficeCore.Setting.QuickSaveTemplate(QuickSaveDefaultType.MSExcel) IsNot Nothing Then
                    Return OfficeCore.Setting.QuickSaveTemplate(QuickSaveDefaultType.MSExcel).Props
                End If
            Catch ex As Exception
            End Try

            Return Nothing
        End Function

        Public Function PrepareDocumentData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.PrepareDocumentData
            If uiHelper Is Nothing Then
                Throw New ArgumentNullException("uiHelper")
            End If

            Try
                ' An existing subject is kept; only an empty one is filled in.
                If String.IsNullOrEmpty(saveDocumentParameters.Data.Subject) Then
                    Dim document As Microsoft.Office.Interop.Excel.Workbook = uiHelper.GetActiveItem
                    Dim docSubject As String = String.Empty

                    With document
                        ' The file name without its extension is preferred, so "C:\Docs\Q3
                        ' Budget.xlsx" gives "Q3 Budget", while an unsaved "Book1" has no
                        ' extension and falls through to the workbook name.
                        If IO.Path.HasExtension(.FullName) Then
                            docSubject = IO.Path.GetFileNameWithoutExtension(.FullName)
                        End If

                        If String.IsNullOrEmpty(docSubject) Then
                            docSubject = .Name
                        End If

                        If String.IsNullOrEmpty(docSubject) Then
                            docSubject = "(No subject)"
                        End If
                    End With

                    ' Left truncates to the supported maximum length and leaves shorter subjects
                    ' unchanged.
                    saveDocumentParameters.Data.Subject = Microsoft.VisualBasic.Left(docSubject, Constants.DOCUMENT_SUBJECT_MAXIMUM_SUPPORT_LENGTH)
                End If

                Return True
            Catch ex As Exception
                ' On any failure a placeholder subject is set, and the method still returns True.
                saveDocumentParameters.Data.Subject = "(No subject)"
            End Try

            Return True ' always CRM impose that the subject is required
        End Function

        Public Function Saving(ByRef uiHelper As OfficeUIHelper, ByRef data As BrimeDor.Office.OfficeModel.DocumentModel.Data.DocumentData) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.Saving
            Dim OfficeDocument As Microsoft.Office.Interop.Excel.Workbook
            Dim ItemProperties As ItemCustomProperties

            ' Writes the document data into the workbook's custom properties through the shared
            ' helper; the workbook file itself is not saved here.
            OfficeDocument = uiHelper.GetActiveItem
            ItemProperties = New ItemCustomProperties(OfficeDocument)

            DocumentHelper.SetDocumentCustomProperties(ItemProperties, data)

            Return True
        End Function

        Public Function RePerformAccountMapping(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.RePerformAccountMapping
            ' Returns False without looking at its arguments.
            Return False
        End Function

        Public Function SetDocumentCustomProperties(ByRef uiHelper As OfficeUIHelper, ByRef data As BrimeDor.Office.OfficeModel.DocumentModel.Data.DocumentData) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.SetDocumentCustomProperties
            ' The instance version writes nothing; the property write happens in Saving.
            Return True
        End Function

        Public Function BeforeSave(ByRef uiHelper As OfficeUIHelper, ByRef data As BrimeDor.Office.OfficeModel.DocumentModel.Data.DocumentData) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.BeforeSave
            Return True
        End Function

        Public Function AfterSave(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.AfterSave
            Return True
        End Function

        Public Function PopulateDataForQuickSave(ByRef uiHelper As OfficeUIHelper, ByRef data As BrimeDor.Office.OfficeModel.DocumentModel.Data.DocumentData) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.PopulateDataForQuickSave
            Return True
        End Function

        Public Function ConvertToHtmlDocument(ByVal uiHelper As OfficeUIHelper, ByVal filename As String, ByVal filePath As String, ByVal fileFolderPath As String) As String Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.ConvertToHtmlDocument
            ' No HTML is produced; the result is always an empty string.
            Return String.Empty
        End Function

        Public Function QueueUpSave(ByRef uiHelper As BrimeDor.Office.OfficeUIHelper, ByVal saveDocumentParameters As BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper.SaveDocumentParameters) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.QueueUpSave
            Return True
        End Function

        Public Property SaveDocumentDelegate() As BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper.SaveDocumentDelegate Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.SaveDocumentDelegate
            Get
                ' The getter always returns Nothing and the setter discards the value.
                Return Nothing
            End Get
            Set(ByVal value As BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper.SaveDocumentDelegate)

            End Set
        End Property

        Public ReadOnly Property isSaveNextDocumentCopy() As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.isSaveNextDocumentCopy
            Get
                ' Always False.
                Return False
            End Get
        End Property

        Public Sub PerformSaveDocumentCopiesLogic(ByRef uiHelper As BrimeDor.Office.OfficeUIHelper, ByRef saveDocumentParameters As BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper.SaveDocumentParameters) Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.PerformSaveDocumentCopiesLogic

        End Sub

        Public Sub PrepareSaveDocumentCopiesData(ByRef uiHelper As BrimeDor.Office.OfficeUIHelper, ByRef saveDocumentParameters As BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper.SaveDocumentParameters) Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.PrepareSaveDocumentCopiesData

        End Sub

        Public Function OpenPhysicalFile(ByVal uiHelper As OfficeUIHelper, ByVal filePath As String) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.OpenPhysicalFile
            Try
                Dim office As Microsoft.Office.Interop.Excel.Application

                ' Opens the file in the user's own Excel; Open makes the new workbook active, so
                ' ActiveWorkbook is the one just opened.
                office = uiHelper.GetActiveApplication
                office.Workbooks.Open(filePath)
                office.ActiveWorkbook.Activate()
            Catch ex As Exception
                ' Errors reach the caller; True is only returned when the open succeeded.
                Throw ex
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Display the Excel item
        ''' </summary>
        ''' <param name="uiHelper">helper for the specific ui</param>
        ''' <returns>Returns false, Item cannot be viewed in read-only form.</returns>
        Public Function ViewDocument(ByRef uiHelper As OfficeUIHelper) As Boolean Implements BrimeDor.Office.OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper.ViewDocument
            Return False
        End Function

        ''' <summary>
        ''' Shared so the shared navigation handler can reach the form; each wizard run replaces it.
        ''' </summary>
        Friend Shared AccountImportBrowser As BrimeDor.Office.Controls.BrowserForm
        ''' <summary>
        ''' Returns True only after the wizard dialog has been shown and closed; a failed login or
        ''' license check, or any error, gives False.
        ''' </summary>
        Public Shared Function ShowAccountImportWizard(ByVal uiHelperType As Type) As Boolean

            Dim uiHelper As OfficeUIHelper = Nothing
            Dim inputStream As IO.Stream = Nothing
            Dim officeApp As Microsoft.Office.Interop.Excel.Application = Nothing

            Try
                uiHelper = CType(Activator.CreateInstance(uiHelperType), OfficeUIHelper)

                If Not TypeOf uiHelper Is OfficeUIHelper Then
                    Throw New NotSupportedException("uiHelperType")
                End If

                ' Each of the three checks ends the method with False when it fails; the Finally
                ' block still runs but has no Excel instance to quit yet.
                If Not DocumentHelper.DoLogIn(uiHelper) Then
                    Return False
                End If

                If Not DocumentHelper.CheckESSLicense(uiHelper) Then
                    Return False
                End If

                If Not DocumentHelper.CheckBusinessLicense(uiHelper) Then
                    Return False
                End If

                Dim dummyBrowseControl As New BrowseControl ' dummy instance
                ' Random temporary name with an .xls extension for the copy that is uploaded.
                Dim excelTemplate As New IO.FileInfo(IO.Path.GetTempPath() & IO.Path.ChangeExtension(IO.Path.GetRandomFileName(), "xls"))
                ' Worksheets of the application refers to the active workbook in the user's Excel.
                Dim noOfWorksheetsCurrentWorkbook As Integer = uiHelper.GetActiveApplication.Worksheets.Count
                ' A separate Excel instance does the copy, so the user's open workbooks are not
                ' touched.
                officeApp = New Microsoft.Office.Interop.Excel.Application

                ' When the two cultures differ, the thread culture is switched to the UI culture's
                ' name and is not switched back afterwards.
                If String.Compare(Global.System.Globalization.CultureInfo.CurrentCulture.Name, Global.System.Globalization.CultureInfo.CurrentUICulture.Name) <> 0 Then
                    Threading.Thread.CurrentThread.CurrentCulture = New Global.System.Globalization.CultureInfo(Global.System.Globalization.CultureInfo.CurrentUICulture.Name)
                End If

                ' The new workbook gets as many sheets as the source, so sheet index n means the
                ' same sheet in both.
                officeApp.SheetsInNewWorkbook = noOfWorksheetsCurrentWorkbook
                officeApp.Workbooks.Add()

                ' Records the new workbook's default sheet names to detect name clashes when
                ' copying the source names.
                Dim translatedSheetNames As New ArrayList
                For Each curSheet As Microsoft.Office.Interop.Excel.Worksheet In officeApp.Worksheets
                    translatedSheetNames.Add(curSheet.Name)
                Next

                Dim currentSheet As Microsoft.Office.Interop.Excel.Worksheet
                Dim numRows, numColumns As Integer
                ' Obtain the row and column index for the used ranges of cells in the selected worksheets.
                For sheet As Integer = 1 To noOfWorksheetsCurrentWorkbook
                    currentSheet = uiHelper.GetActiveApplication.Application.Worksheets(sheet)

                    ' The used range may start below row 1 or right of column A: the copy runs
                    ' from A1 to its last row and column.
                    numRows = currentSheet.UsedRange.Row + currentSheet.UsedRange.Rows.Count - 1
                    ' For a used range of B3:D10, numRows is 3 + 8 - 1 = 10 and numColumns is 2 +
                    ' 3 - 1 = 4, so A1:D10 is copied.
                    numColumns = currentSheet.UsedRange.Column + currentSheet.UsedRange.Columns.Count - 1

                    ' For each row in the current worksheet.
                    For row As Integer = 1 To numRows
                        ' For each column in the currentSheet worksheet.
                        For column As Integer = 1 To numColumns

                            ' The number format is copied before the value, so the value lands in
                            ' a cell already formatted like the source; Value gives computed
                            ' results, not formulas.
                            officeApp.Worksheets(sheet).cells(row, column).NumberFormat = uiHelper.GetActiveApplication.Worksheets(sheet).Cells(row, column).NumberFormat
                            officeApp.Worksheets(sheet).cells(row, column).value = uiHelper.GetActiveApplication.Worksheets(sheet).Cells(row, column).Value

                        Next
                    Next

                    ' If another sheet in the copy already has the source sheet's name, such as a
                    ' default "Sheet2" while copying a sheet named "Sheet2", that sheet is renamed
                    ' to the first unused "SheetN" so the rename below does not duplicate a name.
                    If translatedSheetNames.Contains(currentSheet.Name) Then
                        Dim idx As Integer = 0
                        Dim newSheetName As String = Nothing
                        Do
                            idx += 1
                            newSheetName = "Sheet" & idx
                        Loop While translatedSheetNames.Contains(newSheetName)

                        officeApp.Worksheets(currentSheet.Name).Name = newSheetName
                    End If
                    ' Puts the source name into the list slot for this sheet (sheet 1 goes to
                    ' index 0), replacing the default name recorded there.
                    translatedSheetNames(CInt(IIf(sheet - 1 <= 0, 0, sheet - 1))) = currentSheet.Name
                    officeApp.Worksheets(sheet).Name = currentSheet.Name
                Next

                officeApp.AlertBeforeOverwriting = False
                ' Saved in the Excel 97-2003 format to match the .xls extension; the workbook is
                ' then closed, leaving only the file.
                officeApp.ActiveWorkbook.SaveAs(excelTemplate.FullName, FileFormat:=Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel8, AccessMode:=Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange)
                officeApp.ActiveWorkbook.Close()

                inputStream = IO.File.Open(excelTemplate.FullName, IO.FileMode.Open)
                Dim rawData As IO.BinaryReader = New IO.BinaryReader(inputStream)
                ' The whole file is read into memory; CInt limits its length to Int32.
                Dim mclsAllData As Byte() = rawData.ReadBytes(CInt(excelTemplate.Length))

                ' A new form is built on each run and the shared handler is attached to its
                ' browser.
                AccountImportBrowser = New BrowserForm
                AddHandler AccountImportBrowser.WebBrowser.Navigating, AddressOf NavigatingAction
                With AccountImportBrowser
                    .FormHeaderText = OfficeCore.Term.String(35105, "Accounts import wizard")
                    .FormHeaderID = OfficeCore.Term.String(35885, "MS Excel")
                    ' Passing the bytes as post data makes the navigation a POST of the workbook
                    ' file to the import page, flagged as a modal form.
                    .WebBrowser.Navigate(OfficeCore.Setting.DefaultWebSite(False) & "/docs/CRMAccountsImport.aspx?IsModalForm=1", String.Empty, mclsAllData, String.Empty)
                End With

                ' Blocks until the dialog closes; the stream stays open until then.
                OfficeUIHelper.ShowFormDialog(AccountImportBrowser)
                inputStream.Close()

                Return True
            Catch ex As Exception
                ' On failure any workbook still open in the copy instance and the stream are
                ' closed, the message is shown and False is returned.
                If officeApp IsNot Nothing AndAlso Not IsNothing(officeApp.ActiveWorkbook) Then officeApp.ActiveWorkbook.Close()
                If Not IsNothing(inputStream) Then inputStream.Close()

                OfficeUIHelper.ShowMessage(ex.Message, OfficeUIHelper.MessageType.Error, False)
            Finally
                ' The Excel started for the copy is quit, whether the wizard ran or failed.
                If officeApp IsNot Nothing Then officeApp.Quit()
            End Try

            Return False
        End Function

        ''' <summary>
        ''' On every navigation, the page's form "frm", where one is loaded, is inspected. A wzActionMode of "3" closes
        ''' the wizard. The browser is stopped and disposed before the form is closed.
        ''' </summary>
        Private Shared Sub NavigatingAction(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs)
            If Not IsNothing(AccountImportBrowser) Then
                ' Navigating fires before the new page loads, so this reads the page being left; a
                ' missing document, form or field yields Nothing, which does not equal "3", and
                ' the navigation proceeds.
                If AccountImportBrowser.WebBrowser.Document?.Forms("frm")?.All("wzActionMode")?.GetAttribute("Value") = "3" Then
                    AccountImportBrowser.WebBrowser.Stop()
                    AccountImportBrowser.WebBrowser.Dispose()
                    AccountImportBrowser.Close()
                End If
            End If
        End Sub
    End Class

End Namespace
