' Declares what a document helper implements to save, read, convert, open and view a document.
' Nearly every member receives an OfficeUIHelper together with either a DocumentData or a
' DocumentHelper.SaveDocumentParameters, and most report their outcome as a Boolean. Most of these
' parameters are ByRef, so an implementation may replace the caller's object as well as change it.
' The members that take parameters ByVal are noted below.
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data

Namespace OfficeModel.DocumentModel.Interfaces
    Public Interface IOfficeDocumentHelper

        ''' <summary>
        ''' Read-write and typed as the delegate nested in DocumentHelper, so callers can assign the
        ''' save routine as well as read it.
        ''' </summary>
        Property SaveDocumentDelegate() As DocumentHelper.SaveDocumentDelegate

        ReadOnly Property isSaveNextDocumentCopy() As Boolean

        ''' <summary>
        ''' Takes uiHelper ByVal and returns a String, so it cannot hand a replaced helper back to
        ''' the caller.
        ''' </summary>
        Function ConvertToHtmlDocument(ByVal uiHelper As OfficeUIHelper, ByVal filename As String, ByVal filePath As String, ByVal fileFolderPath As String) As String

        Function SetDocumentCustomProperties(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean
        Function GetQuickSaveTemplate(ByRef uiHelper As OfficeUIHelper) As Dictionary(Of String, Object)
        Function RetrieveDocumentData(ByRef uiHelper As OfficeUIHelper) As DocumentData
        Function UpdateDocumentData(ByRef uiHelper As OfficeUIHelper, ByVal data As DocumentData) As Boolean
        Function DeleteDocumentData(ByRef uiHelper As OfficeUIHelper) As Boolean
        Function IsSaveToServer(ByRef uiHelper As OfficeUIHelper) As Boolean
        Function GetDefaultDocumentType(ByRef uiHelper As OfficeUIHelper) As Integer

        ''' <summary>
        ''' The optional file name, path and folder are ByRef, so an implementation can report where
        ''' it wrote the file; saveInTemporaryFolder is True when omitted.
        ''' </summary>
        Function SavePhysicalFile(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters, Optional ByRef fileName As String = "", Optional ByRef filePath As String = "", Optional ByRef fileFolderPath As String = "", Optional saveInTemporaryFolder As Boolean = True) As Boolean

        Function GetDefaultSaveDocumentParameters(ByRef uiHelper As OfficeUIHelper) As DocumentHelper.SaveDocumentParameters
        Function PrepareDocumentData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean
        ''' <summary>
        ''' fileFolderPath is a ByVal input, while the save parameters are ByRef and can carry the
        ''' gathered list back.
        ''' </summary>
        Function GetAttachmentsList(ByRef uiHelper As OfficeUIHelper, ByVal fileFolderPath As String, ByRef saveDocumentParams As DocumentHelper.SaveDocumentParameters) As Boolean
        ''' <summary>
        ''' checkSize must always be given; throwException is False when omitted.
        ''' </summary>
        Function CheckAttachments(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters, ByVal checkSize As Boolean, Optional throwException As Boolean = False) As Boolean

        Function BeforeSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean
        Function Saving(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean
        Function RePerformAccountMapping(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean
        Function AfterSave(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean

        Function PopulateDataForQuickSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData) As Boolean
        ''' <summary>
        ''' Receives the SaveMethod, QuickSave or SaveAs, alongside the data being checked.
        ''' </summary>
        Function CheckAllowSave(ByRef uiHelper As OfficeUIHelper, ByRef data As DocumentData, saveMethod As Common.SaveMethod) As Boolean
        ''' <summary>
        ''' Takes the save parameters ByVal, so assigning a new object to that parameter inside an
        ''' implementation does not reach the caller.
        ''' </summary>
        Function QueueUpSave(ByRef uiHelper As OfficeUIHelper, ByVal saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean

        Function BeforeShowSaveAsForm(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean

        Function AfterShowSaveAsForm(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean
        ''' <summary>
        ''' Sub rather than Function: results come back only through the ByRef parameters.
        ''' </summary>
        Sub PrepareSaveDocumentCopiesData(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters)
        Sub PerformSaveDocumentCopiesLogic(ByRef uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters)
        ''' <summary>
        ''' Takes both arguments ByVal and returns only the Boolean.
        ''' </summary>
        Function OpenPhysicalFile(ByVal uiHelper As OfficeUIHelper, ByVal filePath As String) As Boolean

        Function ViewDocument(ByRef uiHelper As OfficeUIHelper) As Boolean

    End Interface
End Namespace
