' Prepares and drives the save-as dialog's mandatory-fields panel: the subject, the version-to-use
' field, the document-type and parent browse fields, and the page-or-attachment radio pair.
' PrepareMandatoryFieldsPanel binds the text fields from the layout XML, then enables, shows and
' fills those controls according to the selected save mode, comparing the original parameters
' (_originalSaveDocumentParams) with the working ones (_saveDocumentParams). Choosing a parent
' document copies many of its properties into _saveDocumentParams.Data and repopulates the form
' inside a Freeze/Unfreeze pair. The Set... routines later copy the user's choices back into
' _saveDocumentParams, so they should run after the panel has been prepared and edited.
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Controls.Free
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper

Partial Public Class SaveAsDocument
    Inherits System.Windows.Forms.Form

#Region "Prepare Controls"


    ''' <summary>
    ''' Both text fields are bound from Field nodes of the SecDefinition section in _layoutXml.
    ''' Bindings are cleared first so that preparing the panel again does not add a second binding.
    ''' The subject is always mandatory. The version field is mandatory only when it ends up
    ''' visible.
    ''' </summary>
    Private Sub PrepareMandatoryFieldsPanel()
        xppnlMainFields.PanelState = XPPanelState.Open
        textFieldSubject.DataBindings.Clear()
        Dim subjectNode As Xml.XmlNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='Subject']")

        Me.PopulateTextField(Me.textFieldSubject, subjectNode, "")

        Me.textFieldSubject.AlwaysShowMandatoryIcon = False
        Me.textFieldSubject.MandatoryProvider = _mandatoryProvider
        Me.textFieldSubject.MandatoryMessage = _mandatoryMessage
        Me.textFieldSubject.Mandatory = True

        ' populate controls depending on doc types
        EnableDisableOptFieldSaveAs()

        textFieldVersionToUse.DataBindings.Clear()
        Dim versionNode As Xml.XmlNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='VersionToDealWith']")
        Me.PopulateTextField(Me.textFieldVersionToUse, versionNode, "")

        Me.textFieldVersionToUse.AlwaysShowMandatoryIcon = False
        Me.textFieldVersionToUse.MandatoryProvider = _mandatoryProvider
        Me.textFieldVersionToUse.MandatoryMessage = _mandatoryMessage

        ' With no mode selected, none of the branches run: the version field keeps its earlier
        ' visibility and VersionToDealWith is left unchanged.
        If optFieldDocumentSaveAsMode.SelectedItem IsNot Nothing Then

            Select Case optFieldDocumentSaveAsMode.SelectedItem.Name
                Case "OptExisting"
                    'No doc type selection for versions 
                    Me.browseFieldDocumentType.Enabled = _originalSaveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _originalSaveDocumentParams.Data.TypeDefinition.VersionType <> "M" AndAlso String.IsNullOrEmpty(_originalSaveDocumentParams.Data.ParentDocumentNumber)
                    Me.browseFieldParent.Enabled = False

                    ' Keeps the body-or-attachment choice the document was first saved with.
                    _saveDocumentParams.SaveAsDocumentBody = _originalSaveDocumentParams.SaveAsDocumentBody

                    Dim optPage As RadioButton
                    Dim optAttach As RadioButton

                    ' For a non-"M" original type the current choice is fixed: the checked option
                    ' stays enabled and the other one is disabled. Otherwise the type-driven
                    ' defaults are applied again.
                    If _originalSaveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _originalSaveDocumentParams.Data.TypeDefinition.VersionType <> "M" Then
                        optPage = CType(Me.Controls.Find("OptPage", True)(0), RadioButton)
                        optAttach = CType(Me.Controls.Find("OptAttachment", True)(0), RadioButton)
                        If _saveDocumentParams.SaveAsDocumentBody Then
                            optPage.Checked = True
                            optAttach.Enabled = False
                        Else
                            optAttach.Checked = True
                            optPage.Enabled = False
                        End If
                    Else
                        EnableDisableOptFieldSaveAs()
                    End If


                    If _originalSaveDocumentParams.Data.TypeDefinition IsNot Nothing Then
                        ' The version field is shown only for "U" originals that have no parent
                        ' number.
                        textFieldVersionToUse.Visible = _originalSaveDocumentParams.Data.TypeDefinition.VersionType = "U" AndAlso String.IsNullOrEmpty(_originalSaveDocumentParams.Data.ParentDocumentNumber)
                    Else
                        textFieldVersionToUse.Visible = False
                    End If

                    ' An existing "U" document with a stored version reuses that version, and the
                    ' field is locked. If the original has no version, the version falls back to
                    ' "1" when the working type is "U".
                    If _originalSaveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _originalSaveDocumentParams.Data.TypeDefinition.VersionType = "U" AndAlso String.IsNullOrEmpty(_originalSaveDocumentParams.Data.Version) = False Then

                        _saveDocumentParams.Data.VersionToDealWith = _originalSaveDocumentParams.Data.Version
                        Me.textFieldVersionToUse.Enabled = False

                    ElseIf _saveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _saveDocumentParams.Data.TypeDefinition.VersionType = "U" Then

                        'Original document version is <empty> or 0; new saved doc version = 1
                        If Not HasErrors Then
                            _saveDocumentParams.Data.VersionToDealWith = "1"
                        End If
                        Me.textFieldVersionToUse.Enabled = True

                    End If

                Case "OptNewDoc"
                    'Enable the doc type selector for new documents
                    Me.browseFieldDocumentType.Enabled = String.IsNullOrEmpty(Me.browseFieldParent.Text)
                    Me.browseFieldParent.Enabled = True
                    EnableDisableOptFieldSaveAs()

                    If _saveDocumentParams.Data.TypeDefinition IsNot Nothing Then

                        textFieldVersionToUse.Visible = _saveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _saveDocumentParams.Data.TypeDefinition.VersionType = "U" AndAlso String.IsNullOrEmpty(Me.browseFieldParent.Text)

                    Else
                        textFieldVersionToUse.Visible = False
                    End If

                    ' A new "U" document starts at version "1" and lets the user edit it. For
                    ' other types the current Version is carried over and the field is locked.
                    If _saveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _saveDocumentParams.Data.TypeDefinition.VersionType = "U" Then
                        If Not HasErrors Then
                            _saveDocumentParams.Data.VersionToDealWith = "1"
                        End If
                        Me.textFieldVersionToUse.Enabled = True
                    Else
                        _saveDocumentParams.Data.VersionToDealWith = _saveDocumentParams.Data.Version
                        Me.textFieldVersionToUse.Enabled = False
                    End If

                Case "OptNewVersion"


                    'No doc type selection for new versions
                    'No doc type selection for versions 
                    Me.browseFieldDocumentType.Enabled = _originalSaveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _originalSaveDocumentParams.Data.TypeDefinition.VersionType <> "S" AndAlso _originalSaveDocumentParams.Data.TypeDefinition.VersionType <> "M" AndAlso _originalSaveDocumentParams.Data.TypeDefinition.VersionType <> "U" AndAlso String.IsNullOrEmpty(CStr(String.IsNullOrEmpty(_originalSaveDocumentParams.Data.ParentDocumentNumber)))
                    ' New versions always belong to the original document, so no parent can be
                    ' picked.
                    Me.browseFieldParent.Enabled = False
                    EnableDisableOptFieldSaveAs()

                    If _originalSaveDocumentParams.Data.TypeDefinition IsNot Nothing Then
                        textFieldVersionToUse.Visible = _originalSaveDocumentParams.Data.TypeDefinition.VersionType = "U" AndAlso String.IsNullOrEmpty(_originalSaveDocumentParams.Data.ParentDocumentNumber)
                    Else
                        textFieldVersionToUse.Visible = False
                    End If

                    ' For "U" types the version is cleared so the user must enter it, since the
                    ' field becomes mandatory whenever it is visible. Other types keep the
                    ' original version.
                    If _saveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _saveDocumentParams.Data.TypeDefinition.VersionType = "U" Then
                        _saveDocumentParams.Data.VersionToDealWith = String.Empty
                        Me.textFieldVersionToUse.Enabled = True
                    Else
                        _saveDocumentParams.Data.VersionToDealWith = _originalSaveDocumentParams.Data.Version
                        Me.textFieldVersionToUse.Enabled = False
                    End If
            End Select

        End If
        ' Uses the field's visibility as the mode branches above left it.
        Me.textFieldVersionToUse.Mandatory = Me.textFieldVersionToUse.Visible

        ' Called directly because VisibleChanged fires only when visibility actually changes, and
        ' preparing the panel may leave every control's visibility as it was.
        pnlMandatoryFields2Controls_VisibleChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Finds the radio buttons by name, searching all child controls. Indexing the result with (0)
    ''' throws if either button is missing from the form. Both buttons are re-enabled first, so each
    ''' call starts from the same state before the type and parameter rules are applied.
    ''' </summary>
    Private Sub EnableDisableOptFieldSaveAs()
        Dim optPage As RadioButton = CType(Me.Controls.Find("OptPage", True)(0), RadioButton)
        Dim optAttach As RadioButton = CType(Me.Controls.Find("OptAttachment", True)(0), RadioButton)

        ' Keeps the option field at least as wide as the form and at least 60 pixels high.
        optFieldSaveAs.MinimumSize = New Size(Me.Width, 60)
        optPage.Enabled = True
        optAttach.Enabled = True

        ' Attachment is allowed only when the current type permits it. With no type, the
        ' attachment option stays disabled.
        If Not _saveDocumentParams.Data.TypeDefinition Is Nothing Then
            optAttach.Enabled = _saveDocumentParams.Data.TypeDefinition.AllowAttachment
        Else
            optAttach.Enabled = False 'assume safe
        End If


        ' Precedence of the checked option: body if requested, else attachment if it is enabled,
        ' else page. For example, with SaveAsDocumentBody False and no type definition, the
        ' attachment option is disabled, so the page option is checked.
        If _saveDocumentParams.SaveAsDocumentBody Then
            optPage.Checked = True
        ElseIf optAttach.Enabled Then
            optAttach.Checked = True
        Else
            optPage.Checked = True
        End If

        optFieldSaveAs.Visible = _saveDocumentParams.ShowSaveAsBodyOrAttachmentControl

        ' When the option field is visible and attachments are disallowed by the parameters, the
        ' page option is forced on and locked. This overrides the type-based choice above.
        If optFieldSaveAs.Visible AndAlso _saveDocumentParams.AllowSaveAsAttachment = False Then
            optPage.Checked = True
            optAttach.Enabled = False
        End If

    End Sub

#End Region

#Region "Control Hooks"


    ''' <summary>
    ''' Handles the first parent selection while no type is set. It takes the type id from
    ''' ExtraCode(0), which must be numeric because CInt fails otherwise, and then rewires the event
    ''' to the regular handler so that later changes go through browseFieldParent_ValuesChanged.
    ''' Freeze is called only inside the If, so it always pairs with the Unfreeze at the end.
    ''' </summary>
    Private Sub browseFieldParent_ValuesChanged_NoType(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If String.IsNullOrEmpty(browseFieldParent.Text) = False AndAlso browseFieldParent.ExtraCode IsNot Nothing AndAlso browseFieldParent.ExtraCode.Count > 0 Then


            Me.Freeze()

            Dim typeId As String = CStr(browseFieldParent.ExtraCode(0))

            browseFieldDocumentType.SetBrowseFieldValues(typeId, Me.GetTypeDescription(CInt(typeId)), String.Empty, Nothing)

            RemoveHandler browseFieldParent.ValuesChanged, AddressOf browseFieldParent_ValuesChanged_NoType
            AddHandler browseFieldParent.ValuesChanged, AddressOf browseFieldParent_ValuesChanged

            ' The parent's four values are captured before the type handler runs and then written
            ' back, so the parent field ends up holding the same selection whatever that call
            ' changes.
            Dim subject As String = browseFieldParent.Text
            Dim description As String = browseFieldParent.Description
            Dim code As String = browseFieldParent.Code
            Dim extraCode As ArrayList = browseFieldParent.ExtraCode

            Me.browseFieldDocumentType_ValuesChanged_NoType(Nothing, Nothing)


            browseFieldParent.SetBrowseFieldValues(subject, description, code, extraCode)

            ' The type now comes from the parent, so the selector is locked.
            Me.browseFieldDocumentType.Enabled = False

            Me.Unfreeze(False)

        End If
    End Sub


    ''' <summary>
    ''' Runs on every parent change once the handlers have been swapped. If a parent with a type id
    ''' is chosen, the type is locked to that id and the parent's data is copied. If the parent is
    ''' cleared, the type selector is reopened. Both paths repopulate the controls.
    ''' </summary>
    Private Sub browseFieldParent_ValuesChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles browseFieldParent.ValuesChanged

        Me.Freeze()

        If String.IsNullOrEmpty(browseFieldParent.Text) = False AndAlso browseFieldParent.ExtraCode IsNot Nothing AndAlso browseFieldParent.ExtraCode.Count > 0 Then

            Dim typeId As String = CStr(browseFieldParent.ExtraCode(0))

            Me.browseFieldDocumentType.Enabled = False

            browseFieldDocumentType.SetBrowseFieldValues(typeId, Me.GetTypeDescription(CInt(typeId)), String.Empty, Nothing)

            'Copy properties of parent document

            If Not String.IsNullOrEmpty(browseFieldParent.Code) Then
                ' Code must be in GUID format, since New Guid throws on any other text. The parent
                ' is then loaded through the business layer, and its fields are copied into the
                ' working data.
                Dim code As New Guid(browseFieldParent.Code)
                Dim parentDocData As DocumentData = BrimeDor.Office.OfficeModel.DocumentModel.DocumentBusinessLayer.RetrieveDocumentByDocumentId(code)
                With _saveDocumentParams.Data
                    'Account
                    If _saveDocumentParams.Data.AccountMappingDataList.Count <> 1 Then
                        .AccountCode = parentDocData.AccountCode
                        .AccountID = parentDocData.AccountID
                        .AccountName = parentDocData.AccountName
                        .AccountEmail = parentDocData.AccountEmail
                        .AccountContactID = parentDocData.AccountContactID
                        .AccountContactFullName = parentDocData.AccountContactFullName
                        .AccountContactEmail = parentDocData.AccountContactEmail
                    End If

                    'Assortment
                    .AssortmentID = parentDocData.AssortmentID
                    .AssortmentCode = parentDocData.AssortmentCode
                    .AssortmentDescription = parentDocData.AssortmentDescription

                    'Corporate Tags
                    .CorporateTags = parentDocData.CorporateTags

                    'Deleted
                    .DeletionDate = parentDocData.DeletionDate

                    'Division
                    .Division = parentDocData.Division
                    .DivisionName = parentDocData.DivisionName

                    'FrontPageIntroductionText
                    .FrontPageIntroductionText = parentDocData.FrontPageIntroductionText

                    'Item
                    .ItemCode = parentDocData.ItemCode
                    .ItemName = parentDocData.ItemName

                    .ItemSerialNumberID = parentDocData.ItemSerialNumberID
                    .ItemSerialNumberCode = parentDocData.ItemSerialNumberCode
                    .ItemSerialNumberName = parentDocData.ItemSerialNumberName

                    'Language
                    .LanguageID = parentDocData.LanguageID
                    .LanguageName = parentDocData.LanguageName

                    'NewsType
                    .NewsType = parentDocData.NewsType

                    'Opportunity
                    If Not (_saveDocumentParams.Data.AccountMappingDataList.Count <> 1 AndAlso _
                     .MetadataProperties("OpportunityID").IsNothing) AndAlso _
                     _saveDocumentParams.Data.AccountMappingDataList.Count <> 0 Then
                        'Do not copy
                    Else
                        .OpportunityID = parentDocData.OpportunityID
                        .OpportunityCode = parentDocData.OpportunityCode
                        .OpportunityDescription = parentDocData.OpportunityDescription
                    End If

                    'Owner
                    .Owner = parentDocData.Owner
                    .OwnerFullname = parentDocData.OwnerFullname
                    .OwnerType = parentDocData.OwnerType
                    .OwnerTypeRoleLevel = parentDocData.OwnerTypeRoleLevel
                    .OwnerTypeRoleRefPoint = parentDocData.OwnerTypeRoleRefPoint
                    .OwnerTypeValue = parentDocData.OwnerTypeValue

                    'ProductReleaseOn/Til
                    .ProductReleaseOn = parentDocData.ProductReleaseOn
                    .ProductReleaseTil = parentDocData.ProductReleaseTil

                    'Project
                    .ProjectNumber = parentDocData.ProjectNumber
                    .ProjectDescription = parentDocData.ProjectDescription

                    'ProjectDivision
                    .ProjectDivision = parentDocData.ProjectDivision

                    'Resource
                    .ResourceID = parentDocData.ResourceID
                    .ResourceFullName = parentDocData.ResourceFullName
                    .ResourceEmail = parentDocData.ResourceEmail

                    'Security
                    .SecurityLevel = parentDocData.SecurityLevel

                    'ServerURL
                    .ServerURL = parentDocData.ServerURL

                    'Transaction
                    .TransactionID = parentDocData.TransactionID
                    .TransactionDescription = parentDocData.TransactionDescription

                    'ViewRights
                    .ViewRightsOwner = parentDocData.ViewRightsOwner
                    .ViewRightsOwnerFullName = parentDocData.ViewRightsOwnerFullName
                    .ViewRightsType = parentDocData.ViewRightsType
                    .ViewRightsTypeValue = parentDocData.ViewRightsTypeValue
                    .ViewRightTypeRoleLevel = parentDocData.ViewRightTypeRoleLevel
                    .ViewRightTypeRoleRefPoint = parentDocData.ViewRightTypeRoleRefPoint

                End With
            End If
            ' The subject becomes the parent's description with a reply prefix. For example,
            ' "Budget" becomes "RE:Budget".
            textFieldSubject.Text = "RE:" & browseFieldParent.Description
            ' set controls depending on doc types
            Me.PopulateControls(True)
        Else
            Me.browseFieldDocumentType.Enabled = True
            ' set controls depending on doc types
            Me.PopulateControls(True)
        End If

        Me.Unfreeze(False)

    End Sub

#End Region

#Region "set to savedocumentparameters"


    ''' <summary>
    ''' Writes the version settings into _saveDocumentParams.Data. Unlike
    ''' PrepareMandatoryFieldsPanel, it reads SelectedItem without a Nothing check, so a save mode
    ''' must be selected before it is called.
    ''' </summary>
    Private Sub SetVersionToSaveDocumentParameters()

        'Pre-condition: _saveDocumentParams must be populated when calling this routine

        If _saveDocumentParams.Data.TypeDefinition Is Nothing Then
            Exit Sub
        End If

        ' The type's VersionType is the default. It is replaced by "N" when the document is saved
        ' under a parent.
        _saveDocumentParams.Data.VersionType = _saveDocumentParams.Data.TypeDefinition.VersionType

        'Set version only when user selects existing document to save as
        If String.IsNullOrEmpty(browseFieldParent.Code) = False Then
            ' Only a parent Code that is both non-empty and a non-empty GUID counts as a parent.
            ' Empty text or Guid.Empty falls through to the mode-based handling.
            Dim id As New Guid(browseFieldParent.Code)
            If id.Equals(Guid.Empty) = False Then
                _saveDocumentParams.Data.VersionType = "N"
                Exit Sub
            End If
        End If

        ' An existing document keeps its own version whenever it has one. Otherwise
        ' VersionToDealWith stays as PrepareMandatoryFieldsPanel left it.
        If optFieldDocumentSaveAsMode.SelectedItem.Name = "OptExisting" Then

            If String.IsNullOrEmpty(_saveDocumentParams.Data.Version) = False Then
                _saveDocumentParams.Data.VersionToDealWith = _saveDocumentParams.Data.Version
            End If

        ElseIf textFieldVersionToUse.Visible Then

            If optFieldDocumentSaveAsMode.SelectedItem.Name = "OptNewDoc" AndAlso _saveDocumentParams.Data.VersionType = "U" Then
                _saveDocumentParams.Data.Version = textFieldVersionToUse.Text
            End If

            _saveDocumentParams.Data.VersionToDealWith = textFieldVersionToUse.Text

        End If

    End Sub


    ''' <summary>
    ''' Shared handler for visibility changes of the option field, the version field and the parent
    ''' field. It is also called directly with Nothing arguments. It sets the panel height to zero.
    ''' </summary>
    Private Sub pnlMandatoryFields2Controls_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFieldSaveAs.VisibleChanged, textFieldVersionToUse.VisibleChanged, browseFieldParent.VisibleChanged

        Dim neededHeight As Integer = 0

        pnlMandatoryFields2.Height = neededHeight

    End Sub


    Private Sub linkLabelKnownRecipients_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkLabelKnownRecipients.LinkClicked

        'Load the Form for displaying the list of Account Mapping
        Dim mappingForm As AccountMappingListingForm = New AccountMappingListingForm(_uiHelper, _saveDocumentParams)
        mappingForm.ShowDialog(Me)

    End Sub
#End Region

    ''' <summary>
    ''' Records the radio choice. Page saves as body only when the parameters allow a body. Any
    ''' other choice, including attachment, clears SaveAsDocumentBody. Like the other lookups, it
    ''' needs a control named OptPage on the form.
    ''' </summary>
    Private Sub SetSaveAsDocBodyOrAtthToSaveDocumentParameters()

        Dim optPage As RadioButton = CType(Me.Controls.Find("OptPage", True)(0), RadioButton)

        If optPage.Checked Then
            _saveDocumentParams.SaveAsDocumentBody = _saveDocumentParams.AllowSaveAsBody
        Else
            _saveDocumentParams.SaveAsDocumentBody = False
        End If

    End Sub
End Class
