Option Explicit On
Option Infer Off

Imports System.Text
Imports System.Windows.Forms

Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Exceptions
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.OfficeModel.DocumentModel.Interfaces
Imports BrimeDor.Office.OfficeModel.GenericModel
Imports BrimeDor.Office.OfficeModel.RequestModel
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace OfficeModel.DocumentModel

Public Class DocumentController
    Inherits OfficeControllerBase

#Region "CurrentInstance"
    Private Shared _controllerInitialized As Boolean = False
    Private Shared _controller As DocumentController
    ''' <summary>
    ''' Lazily creates one shared controller and hands it back on every later call. The instance
    ''' fields below are therefore shared by every caller of this overload.
    ''' </summary>
    Public Shared Shadows Function Current() As DocumentController
        If Not _controllerInitialized Then
            _controller = New DocumentController()
            _controllerInitialized = True
        End If

        Return _controller
    End Function

    ''' <summary>
    ''' Always builds a new controller rather than the shared one. It marks the helper as off the
    ''' main thread and stores docData, so SaveDocument takes the reuse branch whenever
    ''' docData.UIHelperType is set.
    ''' </summary>
    Public Shared Shadows Function Current(ByVal uiHelper As OfficeUIHelper, ByVal docData As DocumentHelper.SaveDocumentParameters) As DocumentController
        Dim newController As New DocumentController()
        newController._uiHelper = uiHelper
        newController._uiHelper.IsMainThread = False
        newController._saveDocumentParameters = docData
        Return newController
    End Function
#End Region

#Region "Member Variables"
    Private _uiHelper As OfficeUIHelper
    Private _saveDocumentParameters As DocumentHelper.SaveDocumentParameters
    Private Shared _initializeSaveDocumentCallBackEvent As Boolean
    ''' <summary>
    ''' Shared across all controller instances and keyed by the document's InstanceId. Entries are
    ''' added before each server save and removed only by OnAfterSaveAttachment, so entries for mail
    ''' documents or multi-attachment saves stay until the same InstanceId is saved again.
    ''' </summary>
    Private Shared _dataCache As New Dictionary(Of Guid, DocumentControllerDataCache)
#End Region

#Region "constructor"
    Private Sub New()
        _uiHelper = Nothing
    End Sub
#End Region

#Region "remember document"
    ''' <summary>
    ''' Handles only non-mail documents with exactly one attachment. The cache entry is removed
    ''' before Saving is called, so a repeated event for the same InstanceId finds nothing and does
    ''' no further work.
    ''' </summary>
    Private Sub OnAfterSaveAttachment(args As AfterSaveAttachmentEventArguments)
        If args.Data.IsMailDocument = False AndAlso args.Data.Attachments.Count = 1 Then
            Dim d As DocumentControllerDataCache = Nothing
            If _dataCache.ContainsKey(args.InstanceId) Then
                d = _dataCache(args.InstanceId)
                _dataCache.Remove(args.InstanceId)
                d.DocumentHelper.Saving(d.UIHelper, args.Data)
            End If
        End If
    End Sub

    Private Function InternalOpenDocument(ByRef uiHelper As OfficeUIHelper, Optional ByVal docID As Integer = -1, Optional ByVal DomainURL As String = Nothing, Optional ByVal docGUID As String = Nothing, Optional ByVal VersionNumber As String = Nothing, Optional ByVal attachmentID As String = Nothing, Optional ByVal autoCheckOut As Boolean = False) As Boolean
        If Not DocumentHelper.DoLogIn(uiHelper) Then
            Return False
        End If

        Dim officeHelper As IOfficeDocumentHelper = DocumentHelper.GetOfficeDocumentHelper(uiHelper.OfficeApplicationType)
        Dim dataDocument As New Data.DocumentData

        dataDocument.EnableDocumentTypeAutoRetrieval = True
        dataDocument.Type = officeHelper.GetDefaultDocumentType(uiHelper)

        Dim isBodyRetrieved As Boolean
        Dim isSucceeded As Boolean
        Dim showDialog As Boolean

        If docID > 0 Then
            dataDocument.ServerURL = OfficeCore.Setting.DefaultWebSite(False)
            dataDocument.DocumentNumber = docID
            dataDocument.VersionToDealWith = VersionNumber
            showDialog = DocumentHelper.ShowOpenDocumentForm(uiHelper, dataDocument, docID, DomainURL, docGUID, attachmentID)
        Else
            showDialog = DocumentHelper.ShowOpenDocumentForm(uiHelper, dataDocument, -1, Nothing, Nothing, Nothing)
        End If

        If Not showDialog Then Return False

        ' When the document has attachments, the first attachment's document is opened, at the
        ' requested version or else at the document's current version.
        If dataDocument.Attachments IsNot Nothing AndAlso dataDocument.Attachments.Count > 0 Then
            If String.IsNullOrEmpty(VersionNumber) Then
                VersionNumber = dataDocument.Version
                dataDocument.VersionToDealWith = VersionNumber
            End If
            If Not String.IsNullOrEmpty(VersionNumber) Then
                dataDocument = DocumentBusinessLayer.RetrieveAttachmentDocumentByDocumentNumber(dataDocument.DocumentNumber, dataDocument.Attachments(0).ID, VersionNumber)
            Else
                dataDocument = DocumentBusinessLayer.RetrieveAttachmentDocumentByDocumentNumber(dataDocument.DocumentNumber, dataDocument.Attachments(0).ID)
            End If
            isBodyRetrieved = True
        Else
            If Not String.IsNullOrEmpty(VersionNumber) Then
                dataDocument = DocumentBusinessLayer.RetrieveDocumentByDocumentNumberWithBody(dataDocument.DocumentNumber, VersionNumber)
            Else
                dataDocument = DocumentBusinessLayer.RetrieveDocumentByDocumentNumberWithBody(dataDocument.DocumentNumber)
            End If
            isBodyRetrieved = False
        End If

        If autoCheckOut Then
            dataDocument.AutoCheckOut = True
        Else
            dataDocument.AutoCheckOut = False
        End If

        isSucceeded = DocumentHelper.OpenDocument(dataDocument, uiHelper, officeHelper)
        ' Auto retrieval is switched back on after opening. The parent lookup below runs even when
        ' the open failed.
        dataDocument.EnableDocumentTypeAutoRetrieval = True
        If Not dataDocument.ParentID.Equals(Guid.Empty) Then
            Dim parentDocumentData As Data.DocumentData = DocumentBusinessLayer.RetrieveDocumentByDocumentId(dataDocument.ParentID)
            dataDocument.ParentDocumentNumber = CStr(parentDocumentData.DocumentNumber)
            dataDocument.ParentSubject = parentDocumentData.Subject
        End If

        If isSucceeded Then
            officeHelper.UpdateDocumentData(uiHelper, dataDocument)
        End If

        ' The overall result is AfterOpen's answer, not only whether the document opened.
        If Not uiHelper.AfterOpen(isSucceeded) Then Return False

        Return True
    End Function

    Public Sub OpenDocument(ByVal uiHelperType As Type, Optional ByVal docID As Integer = -1, Optional ByVal DomainURL As String = Nothing, Optional ByVal docGUID As String = Nothing, Optional ByVal VersionNumber As String = Nothing, Optional ByVal attachmentID As String = Nothing, Optional ByVal autoCheckOut As Boolean = False)
        Try
            Dim uiHelper As OfficeUIHelper = CType(Activator.CreateInstance(uiHelperType), OfficeUIHelper)

            If Not TypeOf uiHelper Is OfficeUIHelper Then
                Throw New NotSupportedException("uiHelperType")
            End If

            If Not uiHelper.BeforeOpenDocument Then
                uiHelper.AfterOpenDocument(False)
                Exit Sub
            End If

            Dim isSucceeded As Boolean
            ' Without a positive docID, the user picks the document in the form, and the other
            ' arguments are ignored.
            If (docID > 0) Then
                isSucceeded = InternalOpenDocument(uiHelper, docID, DomainURL, docGUID, VersionNumber, attachmentID, autoCheckOut)
            Else
                isSucceeded = InternalOpenDocument(uiHelper)
            End If

            uiHelper.AfterOpenDocument(isSucceeded)

        Catch ex As Exception
            ' Open errors are shown to the user and not rethrown.
            MessageBox.Show("Error occured on open:" & ex.Message)
        End Try
    End Sub
#End Region

#Region "Save Document"
    ''' <summary>
    ''' Each selected Outlook item is made active in turn through CurrentItemIndex and saved with
    ''' the same helper. Outlook Selection is indexed from 1 to Count, and only MailItem entries are
    ''' saved.
    ''' </summary>
    Public Function SaveDocuments(ByVal uiHelperType As Type, ByVal saveMethod As SaveMethod, ByVal saveImmediately As Boolean, ByVal ParamArray additionalOptions As Object()) As Boolean
        Try
            _uiHelper = DocumentHelper.GetOfficeUIHelper(uiHelperType)
            Dim selectedItems As Outlook.Selection = Me._uiHelper.SelectedItems
            If Not IsNothing(selectedItems) AndAlso selectedItems.Count > 0 Then
                Dim errorLogBuilder As New StringBuilder
                For i As Integer = 1 To selectedItems.Count
                    Dim UIItem As Object
                    Try
                        Me._uiHelper.CurrentItemIndex = i
                        UIItem = Me._uiHelper.GetActiveItem
                        If (Not UIItem Is Nothing AndAlso TypeOf (UIItem) Is Outlook.MailItem) Then
                            SaveDocument(uiHelperType, saveMethod, saveImmediately, additionalOptions)
                        End If
                    Catch ex As CancelMultipleSaveException
                        Exit For
                    Catch notSupprt As NotSupportedException
                    Catch ex As Exception
                        ' Each message appears only once in the combined report. A message that is
                        ' part of an earlier one is skipped too, because Contains matches
                        ' substrings.
                        If Not errorLogBuilder.ToString.Contains(ex.Message) Then
                            errorLogBuilder.AppendLine(ex.Message)
                        End If
                    End Try
                Next
                If errorLogBuilder.Length > 0 Then
                    OfficeUIHelper.ShowMessage(errorLogBuilder.ToString, OfficeUIHelper.MessageType.Error, False)
                End If
            End If
        Catch ex As Exception
            OfficeUIHelper.ShowMessage(ex.Message, OfficeUIHelper.MessageType.Error, False)
        Finally
            Me._uiHelper = Nothing
            Me._saveDocumentParameters.UIHelperType = Nothing
            Me._saveDocumentParameters = Nothing
        End Try
    End Function

    ''' <summary>
    ''' True when any of these seven links is Mandatory; UseAccount is not checked here.
    ''' </summary>
    Private Function DocumentTypeContainsManadatoryData(ByVal saveParameter As DocumentHelper.SaveDocumentParameters) As Boolean
        If saveParameter.Data.TypeDefinition.UseProject <> Data.DocumentData.UsageModes.Mandatory AndAlso _
        saveParameter.Data.TypeDefinition.UseAssortment <> Data.DocumentData.UsageModes.Mandatory AndAlso _
        saveParameter.Data.TypeDefinition.UseItem <> Data.DocumentData.UsageModes.Mandatory AndAlso _
        saveParameter.Data.TypeDefinition.UseOpportunity <> Data.DocumentData.UsageModes.Mandatory AndAlso _
        saveParameter.Data.TypeDefinition.UseResource <> Data.DocumentData.UsageModes.Mandatory AndAlso _
        saveParameter.Data.TypeDefinition.UseSerialNumber <> Data.DocumentData.UsageModes.Mandatory AndAlso _
        saveParameter.Data.TypeDefinition.UseTransaction <> Data.DocumentData.UsageModes.Mandatory Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns parameters with no document type and auto retrieval off. ESS users get their own
    ''' resource filled in, because they may only file under it.
    ''' </summary>
    Public Function PrepareTemplate(ByVal uiHelper As OfficeUIHelper) As DocumentHelper.SaveDocumentParameters
        Try
            'Initialize required values.
            LoginForTemplate(uiHelper)
            Dim officeHelper As IOfficeDocumentHelper = DocumentHelper.GetOfficeDocumentHelper(uiHelper.OfficeApplicationType)
            Dim saveDocumentParameter As DocumentHelper.SaveDocumentParameters = officeHelper.GetDefaultSaveDocumentParameters(uiHelper)
            saveDocumentParameter.UIHelperType = uiHelper.GetType()
            saveDocumentParameter.Data = New Data.DocumentData
            saveDocumentParameter.Data.ServerURL = OfficeCore.Setting.DefaultWebSite(True)
            saveDocumentParameter.Data.EnableDocumentTypeAutoRetrieval = False

            'No Document Type is selected.
            saveDocumentParameter.Data.Type = 0
            'User from Employee Self Service.
            If OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.EmployeeSelfService Then
                'From all categories the most restricted user is the ESS user. so Resource Name and RsourceID prefilled
                saveDocumentParameter.Data.ResourceFullName = OfficeCore.Resource.FullName
                saveDocumentParameter.Data.ResourceID = OfficeCore.Resource.ResourceID
            End If
            Return saveDocumentParameter

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns a refused or failed login into a LoginException instead of a False result.
    ''' </summary>
    Public Shared Sub LoginForTemplate(ByVal uiHelper As OfficeUIHelper)
        If DocumentHelper.DoLogIn(uiHelper) = False Then
            Throw New LoginException(LoginErrorType.LoginFailed)
        End If
    End Sub

    ''' <summary>
    ''' Save a document in Calvetro Synergy. Depending on the document type and the saveimmediately flag and availability of the necessary information.
    ''' The entire document can be saved by quick save, or the user may have to select some information to save the document.
    ''' </summary>
    ''' <param name="uiHelperType">The UIHelper Type.</param>
    ''' <param name="saveMethod">The save method.</param>
    ''' <param name="saveImmediately">Indicates whether to save immediately or not. If its True then thanfire and forget is not used.</param>
    ''' <param name="additionalOptions">Additional options.</param>
    ''' <remarks>saveImmediately parameter must be false for single save option and set to true while saving mulple items. 
    ''' Setting this to false enables Fire and Forget functionality.
    ''' </remarks>
    Public Function SaveDocument(ByVal uiHelperType As Type, ByVal saveMethod As SaveMethod, ByVal saveImmediately As Boolean, ByVal ParamArray additionalOptions As Object()) As Boolean
        'saveDocumentParameters.Data is the source of the actual email so lets keep a reference to the ssource if its a mail document.
        Dim mailDocumentData As Data.DocumentData = Nothing
        Dim isSucceeded As Boolean = False
        Dim saveAsControl As SaveAsDocument = Nothing
        Dim saveDocumentParameters As DocumentHelper.SaveDocumentParameters
        Dim reSave As Boolean = False
        Dim uiHelper As OfficeUIHelper = Nothing

        Try
            ' _uiHelper is set only while SaveDocuments runs a batch. Nothing here means a single
            ' save, and resetting UIHelperType forces the fresh-parameters branch below.
            If IsNothing(Me._uiHelper) Then
                uiHelper = DocumentHelper.GetOfficeUIHelper(uiHelperType)
                Me._saveDocumentParameters.UIHelperType = Nothing
            Else
                uiHelper = Me._uiHelper
            End If

            If uiHelper.GetActiveItem Is Nothing Then
                Return False
            End If

            If Not DocumentHelper.DoLogIn(uiHelper) Then Return False

            Dim officeHelper As IOfficeDocumentHelper = DocumentHelper.GetOfficeDocumentHelper(uiHelper.OfficeApplicationType)

            ' UIHelperType Nothing means there are no stored parameters to reuse, so fresh
            ' defaults are built from the active item.
            If IsNothing(Me._saveDocumentParameters.UIHelperType) Then
                saveDocumentParameters = officeHelper.GetDefaultSaveDocumentParameters(uiHelper)
                saveDocumentParameters.SaveMethod = saveMethod
                saveDocumentParameters.UIHelperType = uiHelperType
                saveDocumentParameters.SaveImmediately = saveImmediately
                saveDocumentParameters.Data = officeHelper.RetrieveDocumentData(uiHelper)

                If Not DocumentHelper.PrepareDocumentData(uiHelper, officeHelper, saveDocumentParameters.Data, saveDocumentParameters.SaveMethod) Then Return False

                ' Without a document type a quick save cannot be done, so the form is always
                ' shown.
                If saveDocumentParameters.Data.Type <= 0 Then
                    'In this case Autoclassification is disabled.
                    'Therefore, quicksave is not possible, the form is always presented.
                    saveDocumentParameters.SaveMethod = SaveMethod.SaveAs
                End If

                'Validate if Current User has access(Resource/Project/Account) to current Document Type.
                Dim active As Boolean = False
                ' If the security level points at a field that the document type disables, the
                ' level falls back to the type's default. For example, a level of Resource with
                ' UseResource Disabled becomes DefaultSecurityLevel.
                If saveDocumentParameters.Data.Type <> 0 AndAlso _
                 (Not (saveDocumentParameters.Data.TypeDefinition Is Nothing)) Then
                    If saveDocumentParameters.Data.SecurityLevel = Client.SecurityLevel.User OrElse saveDocumentParameters.Data.SecurityLevel = Client.SecurityLevel.Organization Then
                        If saveDocumentParameters.Data.TypeDefinition.UseAccount = Data.DocumentData.UsageModes.None Then
                            active = True
                        End If
                    End If
                    If saveDocumentParameters.Data.SecurityLevel = Client.SecurityLevel.Resource Then
                        If saveDocumentParameters.Data.TypeDefinition.UseResource = Data.DocumentData.UsageModes.None Then
                            active = True
                        End If
                    End If
                    If saveDocumentParameters.Data.SecurityLevel = Client.SecurityLevel.Project Then
                        If saveDocumentParameters.Data.TypeDefinition.UseProject = Data.DocumentData.UsageModes.None Then
                            active = True
                        End If
                    End If
                End If
                If active Then
                    'If Account/Resource/Project fields are not not active then use Defaultsecuritylevel
                    saveDocumentParameters.Data.SecurityLevel = saveDocumentParameters.Data.TypeDefinition.DefaultSecurityLevel
                End If


                ' Multiple selection from SaveDocuments: the first item settles the parameters
                ' (showing the form if needed), and they are kept below so the remaining items of
                ' the batch reuse them without a form.
                If Not IsNothing(Me._uiHelper) AndAlso Not IsNothing(uiHelper.SelectedItems) AndAlso uiHelper.SelectedItems.Count > 1 Then
                    ' A quick save cannot fill mandatory fields, so the first item of the batch
                    ' goes through the form.
                    If saveDocumentParameters.SaveMethod = SaveMethod.QuickSave AndAlso DocumentTypeContainsManadatoryData(saveDocumentParameters) Then
                        saveDocumentParameters.SaveMethod = SaveMethod.SaveAs
                    End If
                    If saveDocumentParameters.SaveMethod = SaveMethod.SaveAs Then

                        'The show form dialog will identify the cancel button and cancel the current save and stop further saving
                        Dim bShowDialog As Boolean = False
                        Dim errorMessage As String = String.Empty
                        Do
                            bShowDialog = False
                            'Second call should not make a call the close save which will update database multiple times
                            If saveImmediately Then
                                If Not officeHelper.BeforeShowSaveAsForm(uiHelper, saveDocumentParameters) Then
                                    Return False
                                End If
                            End If
                            saveAsControl = New SaveAsDocument(uiHelper, saveDocumentParameters)
                            saveAsControl.Message = errorMessage
                            If OfficeUIHelper.ShowFormDialog(saveAsControl, uiHelper.GetMainWindow()) = System.Windows.Forms.DialogResult.OK Then
                                saveDocumentParameters = saveAsControl.SaveDocumentParameters
                            Else
                                ' Cancelling the form stops the whole batch; SaveDocuments catches
                                ' this exception and leaves its loop. The Catch below rethrows it
                                ' because _uiHelper is set during a batch.
                                Throw New CancelMultipleSaveException()
                            End If
                            Try
                                If Not officeHelper.AfterShowSaveAsForm(uiHelper, saveDocumentParameters) Then
                                    ' Continue Do jumps to the Loop While test, and bShowDialog is
                                    ' False at that point, so a False result ends the loop and the
                                    ' save goes on; only an OfficeApplicationException shows the
                                    ' form again.
                                    Continue Do
                                End If
                            Catch ex As OfficeApplicationException
                                errorMessage = ex.Message
                                bShowDialog = True
                            Catch ex As Exception
                                Throw ex
                            End Try
                        Loop While bShowDialog
                        'For Mulitple save Save methods has to be quick save as we are gettin the Document Type Metadata from the first save.
                        saveDocumentParameters.SaveMethod = SaveMethod.QuickSave
                    End If
                    ' The stored clone is what the later items take through the Else branch; each
                    ' of them clones it again, so no item changes the batch template.
                    Me._saveDocumentParameters = saveDocumentParameters.Clone
                End If
            Else
                ' Reuse path for later items of a batch, or for a controller built by the Current
                ' overload that takes parameters.
                saveDocumentParameters = Me._saveDocumentParameters.Clone
                ' Off the main thread with no type definition: auto retrieval is turned on, and
                ' Type goes to 0 and then back to the stored value, so the final assignment is
                ' always a change of value.
                If Not uiHelper.IsMainThread AndAlso saveDocumentParameters.Data.TypeDefinition Is Nothing Then
                    saveDocumentParameters.Data.EnableDocumentTypeAutoRetrieval = True
                    saveDocumentParameters.Data.Type = 0
                    saveDocumentParameters.Data.Type = Me._saveDocumentParameters.Data.Type
                End If
            End If

            If Not officeHelper.PrepareDocumentData(uiHelper, saveDocumentParameters) Then Return False

            If Not officeHelper.CheckAllowSave(uiHelper, saveDocumentParameters.Data, saveDocumentParameters.SaveMethod) Then Return False

            DocumentHelper.GetFileAndFolderPath(uiHelper, saveDocumentParameters.FilePath, saveDocumentParameters.FileName, saveDocumentParameters.FileItemFolderPath)

            If Not officeHelper.GetAttachmentsList(uiHelper, saveDocumentParameters.FileItemFolderPath, saveDocumentParameters) Then Return False

            If Not saveDocumentParameters.Data.ID.Equals(Guid.Empty) OrElse saveDocumentParameters.Data.DocumentNumber > 0 Then

                If saveDocumentParameters.AllowSaveAsExistingDocument = True Then
                    saveDocumentParameters.SaveAsMode = SaveAsModes.ExistingDocument
                End If

                ' AndAlso binds tighter than OrElse, so this reads as (first attachment already
                ' has a server ID) OrElse (body saving not allowed); when AllowSaveAsBody is
                ' False, body saving is off even with no attachments.
                If saveDocumentParameters.Data.Attachments IsNot Nothing AndAlso saveDocumentParameters.Data.Attachments.Count > 0 AndAlso _
                    Not saveDocumentParameters.Data.Attachments(0).ID.Equals(Guid.Empty) OrElse saveDocumentParameters.AllowSaveAsBody = False Then
                    saveDocumentParameters.SaveAsDocumentBody = False
                Else
                    saveDocumentParameters.SaveAsDocumentBody = True
                End If

                ' A mail item saved against an existing document is always stored as a new
                ' document. Its mail fields are moved aside and cleared here, and they are put
                ' back only when the user cancels the Save As form.
                If Not String.IsNullOrEmpty(saveDocumentParameters.Data.MailFrom) Then
                    'As the save document is for an attachment we need to change the settings to save as 
                    'Save as new or to use the existing document instead of new version.    '
                    saveDocumentParameters.AllowSaveAsNewDocument = True
                    saveDocumentParameters.AllowSaveAsExistingDocument = False
                    saveDocumentParameters.AllowSaveAsNewVersion = False
                    saveDocumentParameters.SaveAsDocumentBody = False
                    saveDocumentParameters.SaveAsMode = SaveAsModes.NewDocument

                    'Do not allow transfering of mail properties to Attachment.
                    'Mail properties are stored in a priavte instance
                    mailDocumentData = New Data.DocumentData
                    With mailDocumentData
                        .MailCC = saveDocumentParameters.Data.MailCC
                        .MailFrom = saveDocumentParameters.Data.MailFrom
                        .MailOnBehalf = saveDocumentParameters.Data.MailOnBehalf
                        .MailSentOn = saveDocumentParameters.Data.MailSentOn
                        .MailSubject = saveDocumentParameters.Data.MailSubject
                        .MailTo = saveDocumentParameters.Data.MailTo
                        .MailConversationIndex = saveDocumentParameters.Data.MailConversationIndex
                    End With

                    'clear the parmeters so that they are not used from the mail document.
                    saveDocumentParameters.Data.MailCC = String.Empty
                    saveDocumentParameters.Data.MailFrom = String.Empty
                    saveDocumentParameters.Data.MailOnBehalf = String.Empty
                    ' DateTime.MinValue serves as the empty sent date, to match the empty strings
                    ' above.
                    saveDocumentParameters.Data.MailSentOn = DateTime.MinValue
                    saveDocumentParameters.Data.MailSubject = String.Empty
                    saveDocumentParameters.Data.MailTo = String.Empty
                    saveDocumentParameters.Data.MailConversationIndex = String.Empty
                End If

            Else
                'when there is no existing document ID in where clause then save as new must be selected.
                saveDocumentParameters.ShowDocumentSaveAsModeControl = False
                saveDocumentParameters.AllowSaveAsExistingDocument = False
                saveDocumentParameters.SaveAsMode = SaveAsModes.NewDocument
            End If

            'Set attachment as saveasbody in case when attachments are disabled for the selected document type and body is allowed as an option.
            If Not saveDocumentParameters.Data.TypeDefinition Is Nothing AndAlso _
            Not saveDocumentParameters.Data.TypeDefinition.AllowAttachment AndAlso _
            Not saveDocumentParameters.SaveAsDocumentBody AndAlso _
            saveDocumentParameters.AllowSaveAsBody Then
                saveDocumentParameters.SaveAsDocumentBody = True
            End If

            If saveDocumentParameters.SaveMethod = SaveMethod.SaveAs Then 'User does not want to use quick save
                'The show form dialog will identify the cancel button and cancel the current save and stop further saving
                Dim bShowDialog As Boolean = False
                Dim errorMessage As String = String.Empty

                Do
                    bShowDialog = False
                    'Second call should not make a call the close save which will update database multiple times
                    If saveImmediately Then
                        If Not officeHelper.BeforeShowSaveAsForm(uiHelper, saveDocumentParameters) Then
                            Return False
                        End If
                    End If

                    saveAsControl = New SaveAsDocument(uiHelper, saveDocumentParameters)
                    saveAsControl.Message = errorMessage
                    If OfficeUIHelper.ShowFormDialog(saveAsControl, uiHelper.GetMainWindow()) = System.Windows.Forms.DialogResult.OK Then
                        saveDocumentParameters = saveAsControl.SaveDocumentParameters
                        saveDocumentParameters.Attachments = DocumentHelper.ConvertAttachmentListToFileDetailList(saveAsControl.AttachmentControl.GetSelectedAttachments)
                    Else
                        ' Restores the mail fields cleared above so the item keeps its mail
                        ' properties after a cancel.
                        If Not mailDocumentData Is Nothing Then
                            'User canceled the save as form. so dont mark this as a Mail.
                            With mailDocumentData
                                saveDocumentParameters.Data.MailCC = .MailCC
                                saveDocumentParameters.Data.MailFrom = .MailFrom
                                saveDocumentParameters.Data.MailOnBehalf = .MailOnBehalf
                                saveDocumentParameters.Data.MailSentOn = .MailSentOn
                                saveDocumentParameters.Data.MailSubject = .MailSubject
                                saveDocumentParameters.Data.MailTo = .MailTo
                                saveDocumentParameters.Data.MailConversationIndex = .MailConversationIndex
                            End With
                        End If
                        'User dismissed save as form.
                        Return False
                    End If

                    Try
                        If Not officeHelper.AfterShowSaveAsForm(uiHelper, saveDocumentParameters) Then
                            ' Continue Do jumps to the Loop While test with bShowDialog False, so
                            ' a False result leaves the loop and the save continues; the form is
                            ' shown again only after an OfficeApplicationException, with its
                            ' message.
                            Continue Do
                        End If
                    Catch ex As OfficeApplicationException
                        errorMessage = ex.Message
                        bShowDialog = True
                        'Show error message on Save As Form immediately
                    Catch ex As Exception
                        Throw ex
                    End Try
                Loop While bShowDialog
            Else
                saveDocumentParameters.Data.Status = Client.StatusRecord.Final
                saveDocumentParameters.Data.MetadataProperties("Status").IsNothing = True 'This step is required to avoid the setting of the status from 30 to 20 in a quick save. DO NOT REMOVE THIS.
                saveDocumentParameters.Data.SetDirty("Status", False)

                If saveDocumentParameters.Data.Type <> 0 Then
                    ' Clamps the level into the type's range from DefaultSecurityLevel to
                    ' DefaultSecurityLevelTo. Any value outside it is reset to the low end; with a
                    ' range of 10 to 30, a level of 40 becomes 10.
                    If saveDocumentParameters.Data.SecurityLevel < saveDocumentParameters.Data.TypeDefinition.DefaultSecurityLevel OrElse saveDocumentParameters.Data.SecurityLevel > saveDocumentParameters.Data.TypeDefinition.DefaultSecurityLevelTo Then
                        saveDocumentParameters.Data.SecurityLevel = saveDocumentParameters.Data.TypeDefinition.DefaultSecurityLevel
                    End If

                    'If Version type is U is equal check version string is empty and save mode is new document then default version number is 1.
                    If saveDocumentParameters.Data.TypeDefinition.VersionType = "U" AndAlso _
                        saveDocumentParameters.SaveAsMode = SaveAsModes.NewDocument AndAlso _
                        String.IsNullOrEmpty(saveDocumentParameters.Data.VersionToDealWith) Then
                        saveDocumentParameters.Data.VersionToDealWith = "1"
                        saveDocumentParameters.Data.Version = "1"
                    End If

                    ' For a quick save of an "M" version type, an existing-document save becomes a
                    ' new version.
                    If saveDocumentParameters.Data.TypeDefinition.VersionType = "M" AndAlso saveDocumentParameters.SaveAsMode = SaveAsModes.ExistingDocument Then
                        saveDocumentParameters.SaveAsMode = SaveAsModes.NewVersion
                    End If
                End If

                ' An empty opportunity (no ID, code or description) and a zero ResourceID are
                ' flagged as nothing and dirty, rather than being kept as 0.
                If saveDocumentParameters.Data.OpportunityID = 0 AndAlso _
                 String.IsNullOrEmpty(saveDocumentParameters.Data.OpportunityCode) AndAlso _
                 String.IsNullOrEmpty(saveDocumentParameters.Data.OpportunityDescription) Then
                    saveDocumentParameters.Data.MetadataProperties("OpportunityID").IsNothing = True
                    saveDocumentParameters.Data.SetDirty("OpportunityID", True)
                End If
                If saveDocumentParameters.Data.ResourceID = 0 Then
                    saveDocumentParameters.Data.MetadataProperties("ResourceID").IsNothing = True
                    saveDocumentParameters.Data.SetDirty("ResourceID", True)
                End If
            End If

            ' Account mappings are dropped unless mapping was requested, so none from detection
            ' reach the save.
            If Not saveDocumentParameters.AutomaticallyMapAccounts Then
                saveDocumentParameters.Data.AccountMappingDataList.Clear()
            End If

            ' Saving immediately runs the server save now. Otherwise the save is queued, and
            ' isSucceeded then only means it was queued, not that it was stored.
            If saveImmediately Then
                saveDocumentParameters.SaveImmediately = True
                isSucceeded = InternalSaveDocument(uiHelper, officeHelper, saveDocumentParameters)
            Else
                ' The delegate has to be set before QueueUpSave, because the queue runs the save
                ' through it.
                officeHelper.SaveDocumentDelegate = AddressOf InternalSaveDocument
                officeHelper.QueueUpSave(uiHelper, saveDocumentParameters)
                isSucceeded = True
            End If

            If Not saveAsControl Is Nothing Then
                saveAsControl.Close()
            End If
        Catch ex As Exception
            ' For a single save the error is shown here. During a batch it is rethrown so
            ' SaveDocuments can collect it, or stop on CancelMultipleSaveException.
            If IsNothing(Me._uiHelper) Then
                OfficeUIHelper.ShowMessage(ex.Message, OfficeUIHelper.MessageType.Error, False)
            Else
                Throw ex
            End If
        Finally
            'Having this call makes sure that a single document save is successful. For a multiple document classification the failure at any document
            'save will lead to the cancellation of all document classification (Queued up saves)
            If Not uiHelper Is Nothing Then
                ' Runs on every path once a helper exists, including the early Return False paths.
                ' It is passed the saveMethod argument, not the SaveMethod the parameters may have
                ' been switched to.
                uiHelper.AfterSaveDocument(isSucceeded, saveMethod)
            End If
        End Try
    End Function
#End Region

#Region "Internal Save"
    ''' <summary>
    ''' The outer loop saves each copy while isSaveNextDocumentCopy is True. The inner loop retries
    ''' one copy through the Save As form after a failure on the main thread.
    ''' </summary>
    Private Function InternalSaveDocument(ByRef uiHelper As OfficeUIHelper, ByRef officeHelper As IOfficeDocumentHelper, ByVal saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean
        Dim reSave As Boolean = False
        Dim resaveAsSettings As DocumentHelper.SaveDocumentParameters

        Dim rePerformSaveDocument As Boolean = False
        Dim retrySave As Boolean = False
        Dim isSaveSuccessful As Boolean = False
        Dim errorFields As List(Of String) = Nothing

        Dim attachmentError As String = String.Empty
        Dim operationWarning As Boolean = False

        officeHelper.PrepareSaveDocumentCopiesData(uiHelper, saveDocumentParameters)

        'Initialize resaveAsSettings varible
        resaveAsSettings = saveDocumentParameters.Clone
        ' Here use a do-while loop to enable recursive save-call in case we are saving more than 1 file (copies scenario)
        Do
            ' The first pass uses the parameters as passed; every later copy starts from a fresh
            ' clone of the state taken after PrepareSaveDocumentCopiesData.
            If reSave Then
                'Reinitialize the save saves
                saveDocumentParameters = resaveAsSettings.Clone

            End If

            'Flag initialization once the value is get once recursion loop started.
            reSave = True

            ' Set only after an OperationException on a quick save, so the next copy returns to
            ' quick save after that copy was finished through the form.
            If rePerformSaveDocument Then
                'reinitialize the QuickSave method
                saveDocumentParameters.SaveMethod = SaveMethod.QuickSave
                rePerformSaveDocument = False
            End If

            officeHelper.PerformSaveDocumentCopiesLogic(uiHelper, saveDocumentParameters)

            Do
                ' Set after a failed attempt: the form is shown again with the error text, and
                ' with the failing properties when they came from an OperationException.
                If operationWarning Then
                    'Operation warning is set in ExistingVersion scenarios. i.e. "warning.. Are you sure you want to save as new version?"
                    'isSucceeded is set to FALSE since this is a warning and not an error
                    If Not officeHelper.BeforeShowSaveAsForm(uiHelper, saveDocumentParameters) Then
                        Return False
                    End If
                    'In this case account related fields catogories will become non editable as in read only mode
                    'users cannot select/change accounts
                    saveDocumentParameters.ShowAutomaticallyMapAccountControl = False
                    saveDocumentParameters.AutomaticallyMapAccounts = False
                    Dim saveAsControl As SaveAsDocument = New SaveAsDocument(uiHelper, saveDocumentParameters)
                    saveAsControl.Message = attachmentError
                    saveAsControl.ErrorFields = errorFields
                    If OfficeUIHelper.ShowFormDialog(saveAsControl, uiHelper.GetMainWindow()) = System.Windows.Forms.DialogResult.OK Then
                        saveDocumentParameters = saveAsControl.SaveDocumentParameters
                        'As the attachment control is hidden when user selected existingVersion then saving the new Attachment along with New version
                        'is not possible. To avoid this unhide the attachment control.
                        saveDocumentParameters.Attachments = DocumentHelper.ConvertAttachmentListToFileDetailList(saveAsControl.AttachmentControl.GetSelectedAttachments)
                    Else
                        'User has dismissed save as form.
                        'Need to break from the loop and return if isSucceeded is set to false
                        operationWarning = False
                        ' Cancelling leaves only the inner loop. isSaveSuccessful keeps its last
                        ' value, and the copy loop condition is still evaluated.
                        Exit Do
                    End If

                    'Stop to save when officeHelper.AfterShowSaveAsForm return false
                    ' ex: When user selects version as no for a document which has no version
                    If Not officeHelper.AfterShowSaveAsForm(uiHelper, saveDocumentParameters) Then
                        Return False
                    End If
                End If
                Try
                    isSaveSuccessful = InternalSaveDocumentToServer(uiHelper, officeHelper, saveDocumentParameters)
                    retrySave = False
                    operationWarning = False
                Catch ex As OperationException
                    ' Off the main thread there is no form to correct the input, so every error
                    ' type below is passed on to the caller.
                    If Not uiHelper.IsMainThread Then
                        'Throwing the error to the calling function as Error is readonly property
                        Throw ex
                    Else
                        errorFields = New List(Of String)
                        Dim messageBuilder As New StringBuilder
                        For Each err As ValidationError In ex.ValidationErrors
                            messageBuilder.Append(err.Message)
                            messageBuilder.Append(ControlChars.NewLine)
                            If Not String.IsNullOrEmpty(err.PropertyName) Then
                                errorFields.Add(err.PropertyName)
                            End If
                        Next
                        'In this case if the error is due to the Operation error is not
                        'permission relataed or have not entered any compulsary field
                        'then show the Save As Form so the user can edit appropriate value field or permission
                        If saveDocumentParameters.SaveMethod = SaveMethod.SaveAs Then
                            attachmentError = messageBuilder.ToString
                        ElseIf saveDocumentParameters.SaveMethod = SaveMethod.QuickSave AndAlso ex.OperationError = OperationError.Archived Then
                            OfficeUIHelper.ShowMessage(messageBuilder.ToString, OfficeUIHelper.MessageType.Error, False)
                            Return False
                        End If

                        ' Any other OperationException retries through the form. A quick save is
                        ' switched to Save As for this copy only, and rePerformSaveDocument
                        ' restores quick save for the next copy.
                        operationWarning = True
                        retrySave = True
                        If saveDocumentParameters.SaveMethod = SaveMethod.QuickSave Then
                            saveDocumentParameters.SaveMethod = SaveMethod.SaveAs
                            rePerformSaveDocument = True
                        End If
                    End If
                Catch ex As OfficeApplicationException
                    If Not uiHelper.IsMainThread Then
                        'Throwing the error to the calling function as Error is readonly property
                        Throw ex
                    Else
                        'In this case if the error is due to the Operation error is not
                        'permission relataed or have not entered any compulsary field
                        'then show the Save As Form so the user can edit appropriate value field or permission
                        If saveDocumentParameters.SaveMethod = SaveMethod.SaveAs Then
                            attachmentError = ex.Message
                        End If

                        ' Here errorFields is not reset, so the form highlights whatever fields
                        ' the last OperationException reported, if any.
                        operationWarning = True
                        retrySave = True
                        If saveDocumentParameters.SaveMethod = SaveMethod.QuickSave Then
                            saveDocumentParameters.SaveMethod = SaveMethod.SaveAs
                        End If
                    End If
                Catch ex As Exception
                    If Not uiHelper.IsMainThread Then
                        'Throwing the error to the calling function as Error is readonly property
                        Throw ex
                    Else
                        If saveDocumentParameters.SaveMethod = SaveMethod.SaveAs Then
                            attachmentError = ex.Message
                        End If

                        operationWarning = True
                        retrySave = True
                        If saveDocumentParameters.SaveMethod = SaveMethod.QuickSave Then
                            saveDocumentParameters.SaveMethod = SaveMethod.SaveAs
                        End If
                        ExceptionHelper.LogToTrace(ex)
                    End If
                End Try
            Loop While retrySave

        Loop While officeHelper.isSaveNextDocumentCopy

        Return isSaveSuccessful
    End Function

    Private Function InternalSaveDocumentToServer(ByRef uiHelper As OfficeUIHelper, ByRef officeHelper As IOfficeDocumentHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean
        If Not officeHelper.PrepareDocumentData(uiHelper, saveDocumentParameters) Then
            ' Preparation failures are raised as OfficeApplicationException so that, on the main
            ' thread, the caller reopens the Save As form showing this message.
            Throw New OfficeApplicationException("Failed to prepare document data")
        End If

        If saveDocumentParameters.SaveAsDocumentBody Then
            If Not DocumentHelper.PrepareDocumentAsBody(uiHelper, officeHelper, saveDocumentParameters) Then
                Throw New OfficeApplicationException("Failed to prepare document as body")
            End If

            ' The attachment list is rebuilt from scratch and copied into Data, so attachments
            ' chosen earlier are replaced by the current list.
            If Not saveDocumentParameters.ExcludeAttachments Then
                saveDocumentParameters.Attachments.Clear()
                If Not officeHelper.GetAttachmentsList(uiHelper, saveDocumentParameters.FileItemFolderPath, saveDocumentParameters) Then
                    Throw New OfficeApplicationException("Failed to get attachment list")
                End If
                saveDocumentParameters.Data.Attachments = saveDocumentParameters.Attachments
            End If
        Else
            If Not DocumentHelper.PrepareDocumentAsAttachment(uiHelper, officeHelper, saveDocumentParameters) Then
                Throw New OfficeApplicationException("Failed to prepare document as attachment")
            End If
        End If

        'Not allow Attachments while saving the document for the Document types which has Allow Attachments disabled 
        'as for ex: Email document type should not allow attachments.
        If Not saveDocumentParameters.Data.TypeDefinition Is Nothing AndAlso Not saveDocumentParameters.Data.TypeDefinition.AllowAttachment Then
            saveDocumentParameters.Data.Attachments.Clear()
        End If

        ' Returning False here ends the attempt without an exception, so no retry form is shown.
        If Not officeHelper.CheckAttachments(uiHelper, saveDocumentParameters, True, saveDocumentParameters.SaveMethod = SaveMethod.SaveAs) Then Return False

        Dim isCheckedOutBefore As Boolean = False
        If saveDocumentParameters.SaveAsMode <> SaveAsModes.NewDocument Then
            If Not DocumentHelper.CheckOutDocument(saveDocumentParameters.Data, saveDocumentParameters.SaveMethod, saveDocumentParameters.SaveAsMode, isCheckedOutBefore) Then
                Return False
            End If
        End If

        If Not _initializeSaveDocumentCallBackEvent Then
            AddHandler DocumentBusinessLayer.AfterSaveAttachment, AddressOf OnAfterSaveAttachment
            _initializeSaveDocumentCallBackEvent = True
        End If

        Dim savedDocument As Data.DocumentData
        ' The cache entry is stored before the save call so the AfterSaveAttachment handler can
        ' find the helpers for this InstanceId; an existing entry with the same key is replaced.
        Dim dataCache As New DocumentControllerDataCache(saveDocumentParameters.Data.InstanceId)
        dataCache.DocumentHelper = officeHelper
        dataCache.UIHelper = uiHelper

        Dim cacheValue As DocumentControllerDataCache = dataCache
        If _dataCache.ContainsKey(saveDocumentParameters.Data.InstanceId) Then
            _dataCache(saveDocumentParameters.Data.InstanceId) = cacheValue
        Else
            _dataCache.Add(saveDocumentParameters.Data.InstanceId, cacheValue)
        End If

        ' For a new version, the version type picks the call: "U" keeps a user-defined version,
        ' "N" stores it as a new document, and any other type gets the server's next version.
        Select Case saveDocumentParameters.SaveAsMode
            Case SaveAsModes.NewDocument
                saveDocumentParameters.Data = DocumentBusinessLayer.SaveAsNewDocument(saveDocumentParameters.Data)
            Case SaveAsModes.ExistingDocument
                saveDocumentParameters.Data = DocumentBusinessLayer.SaveDocument(saveDocumentParameters.Data)
            Case SaveAsModes.NewVersion
                Select Case saveDocumentParameters.Data.VersionType
                    Case "U"
                        saveDocumentParameters.Data = DocumentBusinessLayer.SaveAsNewDocumentWithUserDefinedVersion(saveDocumentParameters.Data)
                    Case "N"
                        saveDocumentParameters.Data = DocumentBusinessLayer.SaveAsNewDocument(saveDocumentParameters.Data)
                    Case Else
                        saveDocumentParameters.Data = DocumentBusinessLayer.SaveAsNewDocumentWithVersion(saveDocumentParameters.Data)
                End Select
        End Select

        officeHelper.AfterSave(uiHelper, saveDocumentParameters)

        If saveDocumentParameters.SaveAsMode = SaveAsModes.ExistingDocument Then
            DocumentHelper.CheckInDocument(saveDocumentParameters.Data, isCheckedOutBefore)
        Else
            'If OutlookApp is online and user chooses to correct for already existing document in the local store then do auto checkout.
            Dim isOn As Integer = 0
            If saveDocumentParameters.Data.DocumentNumber > 0 AndAlso uiHelper("CheckedOutFromOA") IsNot Nothing Then
                isOn = 1
            End If

            If CBool(isOn) AndAlso CBool(uiHelper("CheckedOutFromOA")) Then
                ' First checks in the document held by the helper (or the saved one) at its
                ' current version, then checks in the new version; the second check-in uses the
                ' earlier checkout state.
                savedDocument = CType(saveDocumentParameters.Data.Clone, Data.DocumentData)
                If uiHelper("DocumentData") IsNot Nothing Then
                    savedDocument = DocumentBusinessLayer.RetrieveDocumentByDocumentId(CType(uiHelper("DocumentData").ID, Guid))
                Else
                    savedDocument = DocumentBusinessLayer.RetrieveDocumentByDocumentId(savedDocument.ID)
                End If
                'As the document data object is used to save then need to set the vtd, version, documment type
                'for checkin the document
                savedDocument.VersionToDealWith = savedDocument.Version
                savedDocument.GetDocumentTypeDefinition()
                DocumentHelper.CheckInDocument(savedDocument, True)

                'As only First version of the document is retrieved then we need to remove the cached document Type definition
                Dim retrievedDocument As New Data.DocumentData
                retrievedDocument.ID = saveDocumentParameters.Data.ID
                retrievedDocument.Type = saveDocumentParameters.Data.Type
                retrievedDocument.Version = saveDocumentParameters.Data.Version
                retrievedDocument.VersionToDealWith = saveDocumentParameters.Data.Version
                savedDocument = retrievedDocument
                savedDocument.GetDocumentTypeDefinition()
                DocumentHelper.CheckInDocument(savedDocument, isCheckedOutBefore)
            End If
        End If

        Try
            If saveDocumentParameters.FollowUp Then
                RequestController.Current.CreateRequest(saveDocumentParameters.Data.ServerURL, CStr(saveDocumentParameters.Data.DocumentNumber), RequestHelper.GetPrefilledDocumentRequestSettingData(saveDocumentParameters.Data))
            End If
        Catch ex As Exception
        End Try

        officeHelper.UpdateDocumentData(uiHelper, saveDocumentParameters.Data)

        Return True
    End Function

#End Region
#Region "Odrering of attachment"

    ''' <summary>
    ''' Any exception from remapping is swallowed, and the method returns True in that case.
    ''' </summary>
    Public Function PerformAccountMapping(ByVal uiHelper As OfficeUIHelper, ByRef saveDocumentParameters As DocumentHelper.SaveDocumentParameters) As Boolean
        Try
            Dim officeHelper As IOfficeDocumentHelper = DocumentHelper.GetOfficeDocumentHelper(uiHelper.OfficeApplicationType)
            Return officeHelper.RePerformAccountMapping(uiHelper, saveDocumentParameters)
        Catch ex As Exception

        End Try
        Return True
    End Function

#End Region

#Region "View Document"
    ''' <summary>
    ''' If login is declined, nothing is shown and neither BeforeViewDocument nor AfterViewDocument
    ''' runs.
    ''' </summary>
    Public Sub ViewDocument(ByVal uiHelperType As Type)
        If GenericController.Current.IsUserLogin(uiHelperType, False) = False Then
            'quit the view document if user canel the login
            Return
        End If

        Dim uiHelper As OfficeUIHelper = CType(Activator.CreateInstance(uiHelperType), OfficeUIHelper)
        Try
            If Not TypeOf uiHelper Is OfficeUIHelper Then
                Throw New NotSupportedException("uiHelperType")
            End If
            uiHelper.BeforeViewDocument()
            Dim officeHelper As IOfficeDocumentHelper = DocumentHelper.GetOfficeDocumentHelper(uiHelper.OfficeApplicationType)

            ' Falls back to the web portal only for a document with an ID, a positive number and
            ' the saved flag.
            If Not officeHelper.ViewDocument(uiHelper) Then
                Dim dataDocument As Data.DocumentData = officeHelper.RetrieveDocumentData(uiHelper)
                If Not dataDocument.ID.Equals(Guid.Empty) AndAlso dataDocument.DocumentNumber > 0 AndAlso dataDocument.IsSavedToSynergy Then
                    If Not OfficeUIHelper.ShowInWebBrowser(StandardWebBrowser.Document, OfficeCore.Setting.DefaultWebSite(False), dataDocument.ID.ToString(), dataDocument.DocumentNumber.ToString(), uiHelper.OfficeApplicationType) Then
                        ' The portal could not show the document, so the retrieved data is marked
                        ' as not saved.
                        dataDocument.IsSavedToSynergy = False
                        dataDocument.DocumentNumber = 0
                        dataDocument.ID = Guid.Empty
                    End If
                Else
                    OfficeUIHelper.ShowMessage(OfficeCore.Term.String(36361, "This Calvetro Synergy Enterprise email message is not available anymore."), OfficeUIHelper.MessageType.Information, False)
                End If
            End If
        Catch ex As Exception
            OfficeUIHelper.ShowMessage("Error on viewing document:" & ex.Message, OfficeUIHelper.MessageType.Error, True)
        Finally
            ' Runs after any error as well, so the helper's view state is always closed.
            uiHelper.AfterViewDocument()
        End Try
    End Sub
#End Region


End Class
End Namespace
