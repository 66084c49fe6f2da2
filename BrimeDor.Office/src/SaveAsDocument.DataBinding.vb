' Builds the save-as form's field panels for the current document type, binds them to the document
' data, and keeps the data and the controls in step. PopulateControls runs the whole flow: it
' collapses the panels, builds them, and binds every data-bound control to _dataCollection through
' DataBind. It then applies type defaults through SetDocumentTypeDefaults, which pushes the
' changed data back into the controls with ReadValuesFromDataSource, and trims the security
' dropdown. It finishes by refreshing the mandatory markers and the panel states. Controls are
' found by name through recursive Controls.Find. RemoveUnusedValues clears data whose control is
' hidden or absent, and the lookup helpers read XML from the server, returning an empty string
' when anything fails.
Imports BrimeDor.Office.Client.Modules
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Controls.Free
Imports BrimeDor.Office.Controls.Interfaces
Imports BrimeDor.Office.Controls.UserControls
Imports BrimeDor.Office.OfficeModel.AccountModel
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.OfficeModel.DocumentModel.MetadataView
Imports BrimeDor.Office.OfficeModel.LanguageModel
Imports BrimeDor.Office.OfficeModel.Rights
Imports BrimeDor.Office.OfficeModel.AttachmentModel

Partial Public Class SaveAsDocument
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns at once when there is no type definition or a populate is already running, so
    ''' handlers raised while controls change cannot start a nested populate. _populatingControls is
    ''' set before any work and reset only at the very end.
    ''' </summary>
    Private Sub PopulateControls(Optional skipMainDocument As Boolean = False)
        If _saveDocumentParams.Data.TypeDefinition Is Nothing OrElse _populatingControls Then
            Return
        End If
        _populatingControls = True

        ' When any of the four panels is expanded, all are collapsed and the form resized once.
        ' When all are already collapsed, the resize is skipped.
        If (xppnlMainFields.PanelState = XPPanelState.Expanded OrElse _
            xppnlAdditionalFields.PanelState = XPPanelState.Expanded) OrElse _
            xppnlTagging.PanelState = XPPanelState.Expanded OrElse _
            xppnlRights.PanelState = XPPanelState.Expanded Then

            xppnlMainFields.PanelState = XPPanelState.Collapsed
            xppnlAdditionalFields.PanelState = XPPanelState.Collapsed
            xppnlTagging.PanelState = XPPanelState.Collapsed
            xppnlRights.PanelState = XPPanelState.Collapsed
            ResizeForm(True)
        End If

        ' The layout is picked from the document type's string form before any panel is prepared,
        ' so the panels are built against that layout.
        PopulateLayoutXml(_saveDocumentParams.Data.Type.ToString)

        PrepareMandatoryFieldsPanel()

        ' skipMainDocument reaches only this panel builder.
        PrepareDynamicMandatoryAndAdditionalFieldsPanels(skipMainDocument)
        PrepareTaggingPanel()
        PrepareFollowUpPanel()
        PrepareAutoMapControl()
        PrepareRightsPanel()

        CheckForMultipleSave()

        ' Binding runs after all panels are built, so the dynamically created field controls get
        ' their bindings too.
        DataBind(Me)

        ' The known-recipients link is handled only for a single save. Its text comes from term
        ' 36600 with "%d" replaced by the mapping count; with 3 account mappings the fallback
        ' reads "3 known recipients". The panel is hidden again when the type does not use
        ' accounts, yet ShowAccountControl is still set.
        If Not _isMultiple Then
            If SaveDocumentParameters.ShowKnownRecipientsLinkLabel Then
                pnlKnownRecipients.Visible = True
                linkLabelKnownRecipients.Text = OfficeCore.Term.String(36600, "%d known recipients")
                linkLabelKnownRecipients.Text = linkLabelKnownRecipients.Text.Replace("%d", CStr(SaveDocumentParameters.Data.AccountMappingDataList.Count))

                If SaveDocumentParameters.Data.TypeDefinition IsNot Nothing Then
                    If SaveDocumentParameters.Data.TypeDefinition.UseAccount = 0 Then
                        pnlKnownRecipients.Visible = False
                    End If
                End If

                _saveDocumentParams.ShowAccountControl = True
            Else
                pnlKnownRecipients.Visible = False
            End If
        End If

        ' The assortment dropdown is filled from the data only when it is visible and the data
        ' holds an assortment ID other than 0 or a description.
        If Controls.Find("Class_01", True).Count <> 0 Then
            Dim assortmentControl As DropDownFieldControl = CType(Controls.Find("Class_01", True)(0), DropDownFieldControl)
            If assortmentControl.Visible Then
                If _saveDocumentParams.Data.AssortmentID <> 0 OrElse Not [String].IsNullOrEmpty(_saveDocumentParams.Data.AssortmentDescription) Then
                    assortmentControl.SelectedKey = _saveDocumentParams.Data.AssortmentCode
                    assortmentControl.SelectedDescription = _saveDocumentParams.Data.AssortmentDescription
                    assortmentControl.SelectedValue = _saveDocumentParams.Data.AssortmentID
                End If
            End If
        End If

        ' Runs after the assortment step above and may overwrite the assortment again, for the
        ' same type or a new one.
        SetDocumentTypeDefaults(_saveDocumentParams.Data)

        ' The AssociatCode control's Text is treated as the account ID. GetAccountCode resolves it
        ' to an account code on the server, and the control is re-set with that code.
        If Controls.Find("AssociatCode", True).Count > 0 Then
            Dim ctrl As BrowserFieldControl = CType(Controls.Find("AssociatCode", True)(0), BrowserFieldControl)
            If Not [String].IsNullOrEmpty(ctrl.Text) Then
                ctrl.SetBrowseFieldValues(ctrl.Text, ctrl.Description, GetAccountCode(ctrl.Text), Nothing)
            End If
        End If

        ' Security text is cleared, then picked. When the type is unchanged from the original, the
        ' original level is used; otherwise the type's default level is used, or the data's own
        ' level when there is no type definition.
        dropdownSecurity.DropDownTextFieldText = String.Empty

        If _saveDocumentParams.Data.Type = _originalSaveDocumentParams.Data.Type Then
            dropdownSecurity.DropDownTextFieldText = _originalSaveDocumentParams.Data.SecurityLevel
        Else
            If _saveDocumentParams.Data.TypeDefinition IsNot Nothing Then
                dropdownSecurity.DropDownTextFieldText = _saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevel
            Else
                dropdownSecurity.DropDownTextFieldText = _saveDocumentParams.Data.SecurityLevel
            End If
        End If

        ' The ceiling starts at 99, becomes 100 when the type uses resources, and becomes 101 when
        ' it uses projects. The last assignment wins, so a type using projects gets 101 whatever
        ' its resource setting.
        _maxSecurityLevel = 99

        ' Types without accounts lose security keys 3 and 4. If one of them is selected and is
        ' also the type default, the selection moves to "10" before removal; for example default 4
        ' with "4" selected becomes "10".
        If _saveDocumentParams.Data.TypeDefinition.UseAccount = 0 Then
            If dropdownSecurity.SelectedKey = "3" OrElse dropdownSecurity.SelectedKey = "4" Then
                ' reset default security if default is 3 or 4 ( prevent invalid security limit)
                If _saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevel = 3 OrElse _saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevel = 4 Then
                    dropdownSecurity.SelectedKey = "10"
                End If
            End If
            dropdownSecurity.RemoveItem("3")
            dropdownSecurity.RemoveItem("4")
        End If

        ' Same rule for key 100 and resources: the reset to "10" happens only when both the
        ' selection and the type default are 100.
        If _saveDocumentParams.Data.TypeDefinition.UseResource = 0 Then
            If dropdownSecurity.SelectedKey = "100" AndAlso _saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevel = 100 Then
                dropdownSecurity.SelectedKey = "10"
            End If
            dropdownSecurity.RemoveItem("100")
        Else
            _maxSecurityLevel = 100
        End If

        ' Same rule for key 101 and projects.
        If _saveDocumentParams.Data.TypeDefinition.UseProject = 0 Then
            If dropdownSecurity.SelectedKey = "101" AndAlso _saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevel = 101 Then
                dropdownSecurity.SelectedKey = "10"
            End If
            dropdownSecurity.RemoveItem("101")
        Else
            _maxSecurityLevel = 101
        End If

        ' For a disabled dropdown, a selected level outside the range DefaultSecurityLevel to
        ' DefaultSecurityLevelTo falls back to the default. With a range of 10 to 20 and "30"
        ' selected, the text becomes "10". Convert.ToInt32 throws if the key is not numeric.
        If Not dropdownSecurity.Enabled AndAlso Not String.IsNullOrEmpty(dropdownSecurity.SelectedKey) AndAlso _saveDocumentParams.Data.TypeDefinition IsNot Nothing Then
            Dim x As Integer = Convert.ToInt32(dropdownSecurity.SelectedKey)
            If x < _saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevel OrElse x > _saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevelTo Then dropdownSecurity.DropDownTextFieldText = _saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevel.ToString
        End If

        ' Mandatory markers must be refreshed first, because RefreshPanelExpandCollapse reads
        ' MandatoryConditionFulfilled from them.
        RefreshMandatoryControls(Me)
        RefreshPanelExpandCollapse()

        _populatingControls = False
    End Sub

    ''' <summary>
    ''' Checks only the direct children of ilpnlAdditionalFields and returns True at the first
    ''' unfulfilled mandatory control. Controls without IMandatoryControl are ignored, and an empty
    ''' panel gives False.
    ''' </summary>
    Private Function AdditionalPanelHasUnfulfilledMandatoryFields() As Boolean
        For Each ctrl As Control In ilpnlAdditionalFields.Controls
            Dim mandatoryLabel As IMandatoryControl = TryCast(ctrl, IMandatoryControl)
            If mandatoryLabel IsNot Nothing Then
                If Not mandatoryLabel.MandatoryConditionFulfilled Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same check as the additional panel, over the direct children of pnlDynamicMandatoryFields2.
    ''' </summary>
    Private Function MainPanelHasUnfulfilledMandatoryFields() As Boolean
        For Each ctrl As Control In pnlDynamicMandatoryFields2.Controls
            Dim mandatoryLabel As IMandatoryControl = TryCast(ctrl, IMandatoryControl)
            If mandatoryLabel IsNot Nothing Then
                If Not mandatoryLabel.MandatoryConditionFulfilled Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Clears data values whose control is hidden or not on the form, so a value the current type
    ''' does not show is not saved. Where the clear is tested against a control's Code or Text,
    ''' OrElse makes sure the cast runs only after Find has returned at least one match.
    ''' </summary>
    Private Sub RemoveUnusedValues()
        With _saveDocumentParams.Data
            If browseFieldParent.Visible = False Then
                .ParentID = Guid.Empty
                .ParentDocumentNumber = String.Empty
                .ParentSubject = String.Empty
            End If
            ' The version is kept for an existing-document save even when its field is hidden.
            If textFieldVersionToUse.Visible = False AndAlso _saveDocumentParams.SaveAsMode <> SaveAsModes.ExistingDocument Then
                .VersionToDealWith = String.Empty
            End If
            ' The account is cleared when the AssociatCode control is missing or has no Code,
            ' unless DoNotClearAccountControl asks to keep it.
            If Controls.Find("AssociatCode", True).Count = 0 OrElse String.IsNullOrEmpty(CType(Controls.Find("AssociatCode", True)(0), BrowserFieldControl).Code) Then
                If Not _saveDocumentParams.DoNotClearAccountControl Then
                    .AccountID = Guid.Empty
                    .AccountName = String.Empty
                    .AccountCode = String.Empty
                End If
            End If
            ' The contact is cleared when AccContactID is missing or its Text is empty, and this
            ' is governed by DoNotClearResourceControl.
            If Controls.Find("AccContactID", True).Count = 0 OrElse String.IsNullOrEmpty(CType(Controls.Find("AccContactID", True)(0), BrowserFieldControl).Text) Then
                If Not _saveDocumentParams.DoNotClearResourceControl Then
                    .AccountContactID = Guid.Empty
                    .AccountContactFullName = String.Empty
                End If
            End If
            ' For opportunity, person, serial number and transaction, the value is reset and its
            ' metadata property is also marked as nothing and dirty, so the emptied value is
            ' treated as a change.
            If Controls.Find("Opportunity", True).Count = 0 Then
                .OpportunityID = 0
                .OpportunityCode = Guid.Empty.ToString
                .OpportunityDescription = String.Empty
                .MetadataProperties.Item("OpportunityID").IsNothing = True
                .SetDirty("OpportunityID", True)
            End If
            If Controls.Find("Person", True).Count = 0 Then
                .ResourceID = 0
                .ResourceFullName = String.Empty
                .MetadataProperties.Item("ResourceID").IsNothing = True
                .SetDirty("ResourceID", True)
            End If
            If Controls.Find("ProjectNr", True).Count = 0 Then
                .ProjectNumber = String.Empty
                .ProjectDescription = String.Empty
            End If
            If Controls.Find("Company", True).Count = 0 Then
                .Division = String.Empty
                .DivisionName = String.Empty
            End If
            If Controls.Find("Class_01", True).Count = 0 Then
                .AssortmentID = 0
                .AssortmentCode = String.Empty
                .AssortmentDescription = String.Empty
            End If
            If Controls.Find("ReleaseFrom", True).Count = 0 Then
                .ProductReleaseOn = String.Empty
            End If
            If Controls.Find("ReleaseTo", True).Count = 0 Then
                .ProductReleaseTil = String.Empty
            End If
            If Controls.Find("Item", True).Count = 0 Then
                .ItemCode = String.Empty
                .ItemName = String.Empty
            End If
            ' Unlike most fields here, the serial number is also cleared when its control exists
            ' but holds no Code.
            If Controls.Find("ItemSerialNumber", True).Count = 0 OrElse String.IsNullOrEmpty(CType(Controls.Find("ItemSerialNumber", True)(0), BrowserFieldControl).Code) Then
                .ItemSerialNumberID = Guid.Empty
                .ItemSerialNumberCode = String.Empty
                .ItemSerialNumberName = String.Empty
                .MetadataProperties.Item("ItemSerialNumberID").IsNothing = True
                .SetDirty("ItemSerialNumberID", True)
            End If
            If Controls.Find("EntryKey", True).Count = 0 OrElse String.IsNullOrEmpty(CType(Controls.Find("EntryKey", True)(0), BrowserFieldControl).Code) Then
                .TransactionID = Guid.Empty
                .TransactionDescription = String.Empty
                .MetadataProperties.Item("TransactionID").IsNothing = True
                .SetDirty("TransactionID", True)
            End If
            If Controls.Find("Language", True).Count = 0 Then
                .LanguageID = String.Empty
                .LanguageName = String.Empty
            End If
            If textFieldSummary.Visible = False Then
                .FrontPageIntroductionText = String.Empty
            End If
            If pnlCorporateTags_Inner.Visible = False Then
                .CorporateTags = String.Empty
            End If
            If pnlMyTags_Inner.Visible = False Then
                .UserTags = String.Empty
            End If
        End With
    End Sub

    ''' <summary>
    ''' An empty child text resets the parent's mandatory state; any text makes the parent
    ''' mandatory.
    ''' </summary>
    Private Sub EvaluateParentControlMandatory(ByRef parentControl As IMandatoryControl, ByRef childControl As Control)
        If String.IsNullOrEmpty(childControl.Text) Then
            parentControl.ResetMandatoryState()
        Else
            parentControl.Mandatory = True
        End If
    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first from the given control and calls ShowFieldMandatory on
    ''' every IMandatoryControl it finds.
    ''' </summary>
    Private Sub RefreshMandatoryControls(ByVal ctrl As Control)
        Dim mand As IMandatoryControl = TryCast(ctrl, IMandatoryControl)
        If mand IsNot Nothing Then
            mand.ShowFieldMandatory(Nothing, "")
        End If
        'also recursivly check all subcontrols for mandatory interface
        For Each childCtrl As Control In ctrl.Controls
            RefreshMandatoryControls(childCtrl)
        Next
    End Sub

    ''' <summary>
    ''' For a multiple save with no main mandatory fields, the main panel is collapsed and disabled
    ''' and the additional panel expanded, then the method returns. In every other case the main
    ''' panel is re-enabled.
    ''' </summary>
    Private Sub RefreshPanelExpandCollapse()
        If _isMultiple AndAlso pnlDynamicMandatoryFields2.Controls.Count = 0 Then
            If xppnlMainFields.PanelState = XPPanelState.Expanded Then
                xppnlMainFields.PanelState = XPPanelState.Collapsed
            End If
            xppnlMainFields.Enabled = False

            If xppnlAdditionalFields.PanelState = XPPanelState.Collapsed Then
                xppnlAdditionalFields.PanelState = XPPanelState.Expanded
            End If
            Return
        Else
            xppnlMainFields.Enabled = True
        End If
        ' The main panel is only ever expanded here, never collapsed. An invalid security level
        ' expands both panels.
        If MainPanelHasUnfulfilledMandatoryFields() OrElse Not ValidateSecurityLevelControl("") Then
            If xppnlMainFields.PanelState = XPPanelState.Collapsed Then
                xppnlMainFields.PanelState = XPPanelState.Expanded
            End If
        End If
        If AdditionalPanelHasUnfulfilledMandatoryFields() OrElse Not ValidateSecurityLevelControl("") Then
            If xppnlAdditionalFields.PanelState = XPPanelState.Collapsed Then
                xppnlAdditionalFields.PanelState = XPPanelState.Expanded
            End If
        Else
            If xppnlAdditionalFields.PanelState = XPPanelState.Expanded Then
                xppnlAdditionalFields.PanelState = XPPanelState.Collapsed
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recursively binds every IDataBoundControl that has mappings. Each key is the control
    ''' property and each value the data member on _dataCollection, with formatting on and updates
    ''' as the property changes. Existing bindings are cleared first, because adding a second
    ''' binding to the same property throws when PopulateControls runs again. The recursion also
    ''' descends into bound controls.
    ''' </summary>
    Private Sub DataBind(ByVal parent As Control)
        For Each ctrl As Control In parent.Controls
            Select Case True
                Case TypeOf ctrl Is IDataBoundControl
                    Dim databound As IDataBoundControl = DirectCast(ctrl, IDataBoundControl)
                    If databound.DataPropertyAndFieldList IsNot Nothing AndAlso databound.DataPropertyAndFieldList.Count > 0 Then
                        ctrl.DataBindings.Clear()
                        For Each bind In databound.DataPropertyAndFieldList
                            ctrl.DataBindings.Add(bind.Key, _dataCollection, bind.Value, True, DataSourceUpdateMode.OnPropertyChanged)
                        Next
                    End If
            End Select
            DataBind(ctrl)
        Next
    End Sub

    ''' <summary>
    ''' Pulls the current data-source values into the controls with Binding.ReadValue. The same keys
    ''' must already be bound by DataBind, or Item returns Nothing and ReadValue fails.
    ''' </summary>
    Private Sub ReadValuesFromDataSource(ByVal parent As Control)
        For Each ctrl As Control In parent.Controls
            Select Case True
                Case TypeOf ctrl Is IDataBoundControl
                    Dim databound As IDataBoundControl = DirectCast(ctrl, IDataBoundControl)
                    If databound.DataPropertyAndFieldList IsNot Nothing AndAlso databound.DataPropertyAndFieldList.Count > 0 Then
                        For Each bind In databound.DataPropertyAndFieldList
                            ctrl.DataBindings.Item(bind.Key).ReadValue()
                        Next
                    End If
            End Select
            ReadValuesFromDataSource(ctrl)
        Next
    End Sub

    ''' <summary>
    ''' The empty-GUID string returns an empty code without a server call. Otherwise the
    ''' GETACCOUNTCODE topic is queried and the Code attribute of eCalvetro/account is read. Any
    ''' failure, such as a network error or a missing node, yields an empty string.
    ''' </summary>
    Private Function GetAccountCode(accountId As String) As String
        Try
            If accountId <> Guid.Empty.ToString Then
                Dim xmlDoc = WebUtil.RetrieveXml(_saveDocumentParams.Data.ServerURL + "docs/DocXMLWordMerge.aspx?Topic=GETACCOUNTCODE&AccountId=" + accountId.ToString)
                Dim accountNode = xmlDoc.SelectSingleNode("eCalvetro/account")
                Return accountNode.Attributes("Code").Value
            Else
                Return [String].Empty
            End If
        Catch ex As Exception
            Return [String].Empty
        End Try
    End Function

    ''' <summary>
    ''' Any failure from the business layer lookup gives an empty description.
    ''' </summary>
    Private Function GetTypeDescription(documentTypeId As Integer) As String
        Try
            Return DocumentBusinessLayer.RetrieveDocumentTypeByDocumentTypeId(documentTypeId).TypeDescription
        Catch ex As Exception
            Return [String].Empty
        End Try
    End Function

    ''' <summary>
    ''' IDs of 0 or below return an empty name without a server call. Otherwise the FullName
    ''' attribute of eCalvetro/resource is read, and any exception yields an empty string.
    ''' </summary>
    Private Function GetResourceFullName(resourceId As Integer) As String
        Try
            If resourceId > 0 Then
                Dim xmlDoc = WebUtil.RetrieveXml(_saveDocumentParams.Data.ServerURL + "docs/DocXMLWordMerge.aspx?Topic=GETRESOURCEFULLNAME&ResourceId=" + resourceId.ToString)
                Dim resourceNode = xmlDoc.SelectSingleNode("eCalvetro/resource")
                Return resourceNode.Attributes("FullName").Value
            Else
                Return [String].Empty
            End If
        Catch ex As Exception
            Return [String].Empty
        End Try
    End Function

    ''' <summary>
    ''' This lookup has no ID guard, so every ID, including 0, goes to the server. A missing node or
    ''' failed request returns an empty string.
    ''' </summary>
    Private Function GetHRRoleDescription(hrRoleId As Integer) As String
        Try
            Dim xmlDoc = WebUtil.RetrieveXml(_saveDocumentParams.Data.ServerURL + "docs/DocXMLWordMerge.aspx?Topic=GETHRROLEDEFS&HRRoleId=" + hrRoleId.ToString)
            Dim roleNode = xmlDoc.SelectSingleNode("eCalvetro/hrrole")
            Return roleNode.Attributes("Description").Value
        Catch ex As Exception
            Return [String].Empty
        End Try
    End Function

    ''' <summary>
    ''' A null or empty ID returns an empty description without a server call.
    ''' </summary>
    Private Function GetCostCenterDescription(costCenterId As String) As String
        Try
            If costCenterId IsNot Nothing AndAlso costCenterId.Length > 0 Then
                Dim xmlDoc = WebUtil.RetrieveXml(_saveDocumentParams.Data.ServerURL + "docs/DocXMLWordMerge.aspx?Topic=GETCOSTCENTERDESCRIPTION&CostCenterId=" + costCenterId)
                Dim costCenterNode = xmlDoc.SelectSingleNode("eCalvetro/costcenter")
                Return costCenterNode.Attributes("Description").Value
            Else
                Return [String].Empty
            End If
        Catch ex As Exception
            Return [String].Empty
        End Try
    End Function

    ''' <summary>
    ''' The data argument supplies only the type; every write goes to _saveDocumentParams.Data. For
    ''' an unchanged type, division, assortment, item, opportunity and project are restored from the
    ''' original data. For a new type, each of these is filled from the type's defaults only when
    ''' the type uses it, has a default, and the current value is empty. Controls are then refreshed
    ''' from the data. Any exception is swallowed, and the result is True in every case.
    ''' </summary>
    Private Function SetDocumentTypeDefaults(ByRef data As DocumentData) As Boolean
        Try
            Dim typecSame As Boolean = data.Type = _originalSaveDocumentParams.Data.Type
            Dim tmpDoc As DocumentData = DocumentBusinessLayer.RetrieveNewDocumentWithDefaults(data.Type)

            With _saveDocumentParams.Data
                If typecSame Then
                    ' keep current values. Tmpdoc is empty in that case
                    .Division = _originalSaveDocumentParams.Data.Division
                    .DivisionName = _originalSaveDocumentParams.Data.DivisionName

                    'Assortment
                    .AssortmentID = _originalSaveDocumentParams.Data.AssortmentID
                    .AssortmentCode = _originalSaveDocumentParams.Data.AssortmentCode
                    .AssortmentDescription = _originalSaveDocumentParams.Data.AssortmentDescription

                    ' An empty assortment is marked as nothing but not dirty, while an empty
                    ' opportunity below is marked dirty.
                    If (.AssortmentID = 0 AndAlso [String].IsNullOrEmpty(.AssortmentCode)) Then
                        _saveDocumentParams.Data.MetadataProperties.Item("AssortmentID").IsNothing = True
                        _saveDocumentParams.Data.SetDirty("AssortmentID", False)
                    Else
                        If Controls.Find("Class_01", True).Count > 0 Then
                            Dim assortmentControl As DropDownFieldControl = CType(Controls.Find("Class_01", True)(0), DropDownFieldControl)
                            assortmentControl.SelectedKey = _saveDocumentParams.Data.AssortmentID
                            assortmentControl.SelectedDescription = _saveDocumentParams.Data.AssortmentDescription
                        End If
                    End If

                    .ItemCode = _originalSaveDocumentParams.Data.ItemCode
                    .ItemName = _originalSaveDocumentParams.Data.ItemName

                    .OpportunityID = _originalSaveDocumentParams.Data.OpportunityID
                    .OpportunityCode = _originalSaveDocumentParams.Data.OpportunityCode
                    .OpportunityDescription = _originalSaveDocumentParams.Data.OpportunityDescription

                    If _originalSaveDocumentParams.Data.OpportunityID = 0 Then
                        .MetadataProperties.Item("OpportunityID").IsNothing = True
                        .SetDirty("OpportunityID", True)
                    End If

                    .ProjectNumber = _originalSaveDocumentParams.Data.ProjectNumber
                    .ProjectDescription = _originalSaveDocumentParams.Data.ProjectDescription
                    .ProjectDivision = _originalSaveDocumentParams.Data.ProjectDivision
                Else
                    ' Division is gated on the default document's own division, not on a default
                    ' field of the type definition as the other fields are.
                    If Not String.IsNullOrEmpty(tmpDoc.Division) AndAlso String.IsNullOrEmpty(.Division) AndAlso .TypeDefinition.UseCompany <> 0 Then
                        .Division = tmpDoc.Division
                        .DivisionName = tmpDoc.DivisionName
                    End If

                    ' An assortment filled from the defaults is also pushed straight into the
                    ' Class_01 dropdown when it exists.
                    If .TypeDefinition.AssortmentDefault <> 0 AndAlso .AssortmentID = 0 AndAlso .TypeDefinition.UseAssortment <> 0 Then
                        .AssortmentID = tmpDoc.AssortmentID
                        .AssortmentCode = tmpDoc.AssortmentCode
                        .AssortmentDescription = tmpDoc.AssortmentDescription
                        If Controls.Find("Class_01", True).Count > 0 Then
                            Dim assortmentControl As DropDownFieldControl = CType(Controls.Find("Class_01", True)(0), DropDownFieldControl)
                            assortmentControl.SelectedKey = _saveDocumentParams.Data.AssortmentID
                            assortmentControl.SelectedDescription = _saveDocumentParams.Data.AssortmentDescription
                        End If
                    End If

                    If Not String.IsNullOrEmpty(.TypeDefinition.ItemDefault) AndAlso String.IsNullOrEmpty(.ItemCode) AndAlso .TypeDefinition.UseItem <> 0 Then
                        .ItemCode = tmpDoc.ItemCode
                        .ItemName = tmpDoc.ItemName
                    End If

                    If .TypeDefinition.OpportunityDefault <> 0 AndAlso .OpportunityID = 0 AndAlso .TypeDefinition.UseOpportunity <> 0 Then
                        .OpportunityID = tmpDoc.OpportunityID
                        .OpportunityCode = tmpDoc.OpportunityCode
                        .OpportunityDescription = tmpDoc.OpportunityDescription
                    End If

                    If Not String.IsNullOrEmpty(.TypeDefinition.ProjectDefault) AndAlso String.IsNullOrEmpty(.ProjectNumber) AndAlso .TypeDefinition.UseProject <> 0 Then
                        .ProjectNumber = tmpDoc.ProjectNumber
                        .ProjectDescription = tmpDoc.ProjectDescription
                        .ProjectDivision = tmpDoc.ProjectDivision
                    End If
                End If
            End With
            ' Refreshes all bound controls, because the values above were written to the data
            ' directly and not through the controls.
            ReadValuesFromDataSource(Me)
        Catch ex As Exception
        End Try
        Return True
    End Function

End Class
