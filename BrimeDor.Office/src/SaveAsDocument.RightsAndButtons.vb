' Partial SaveAsDocument form logic that fills the view and edit rights panels, decides whether
' that panel is shown, copies the chosen rights back into the save parameters, and handles the
' Save, Save as draft and Cancel buttons. PrepareRightsPanel loads each dropdown and browse field
' from the SecDefinition section of _layoutXml, preselects values from the document data or from
' its type definition, then sets xppnlRights visibility from the selected save mode option. On
' save, ValidateForm must pass before SetAllSaveDocumentParameters writes every section into
' _saveDocumentParams. The rights step reads which rights controls are visible, so it depends on
' the panel having been prepared. Cancel replaces the working parameters with a clone of
' _originalSaveDocumentParams.
Imports BrimeDor.Office.Common
Imports System.Xml
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Controls.Free
Imports BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper
Imports System.Drawing
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data


Partial Public Class SaveAsDocument
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the two rights editors, rightsView for viewing and rightsEdit for editing, in the
    ''' same pattern: size the controls, fill their item lists from layout XML, preselect the stored
    ''' or default rights, then refresh which controls show. It ends by deciding whether xppnlRights
    ''' is visible at all.
    ''' </summary>
    Private Sub PrepareRightsPanel()

        ' The panel starts collapsed to its header.
        xppnlRights.PanelState = XPPanelState.Header

        Dim fieldNode As XmlNode
        With rightsView
            ' Only the width comes from the form-level constants; each height is kept from the
            ' existing control so the row height does not change.
            .DropDownControlSize = New Size(DropdownControlWidth, .RightsControl.Size.Height)
            .BrowseFieldControlSize = New Size(BrowseFieldControlWidth, .RoleControl.Size.Height)

            ' The XPath matches a Field by name under the SecDefinition section of the root
            ' element's EntityType, whatever the root is called. SelectSingleNode returns Nothing
            ' when no such field exists in the layout.
            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ViewRights']")

            ' Dropdown lists are emptied first so that a repeated preparation starts from an empty
            ' list rather than adding to the old one.
            .RightsControl.ClearItems()
            PopulateDropDownField(.RightsControl, fieldNode, "ViewRights", False)

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ViewRole']")

            PopulateBrowseField(.RoleControl, fieldNode, "ViewRole", "")

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ViewRightsRoleLevel']")

            .RoleLevelControl.ClearItems()
            PopulateDropDownField(.RoleLevelControl, fieldNode, "ViewRightsRoleLevel", False)

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ViewRightsRoleRefPoint']")

            .ReferencePointControl.ClearItems()
            PopulateDropDownField(.ReferencePointControl, fieldNode, "ViewRightsRoleRefPoint", False)

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ViewRightsCostCenter']")

            PopulateBrowseField(.CostCenterControl, fieldNode, "ViewRightsCostCenter", "")

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ViewRightsCostCenterGroups']")

            .CostCenterGroupControl.ClearItems()
            PopulateDropDownField(.CostCenterGroupControl, fieldNode, "ViewRightsCostCenterGroups", False)

            ' A document that was already saved (IsSavedToSynergy) and is not being saved as a new
            ' document shows its own stored rights. A new document, or one not yet saved, falls
            ' back to the defaults on its type definition.
            If _saveDocumentParams.Data.IsSavedToSynergy AndAlso _saveDocumentParams.SaveAsMode <> SaveAsModes.NewDocument Then
                .RightsControl.SelectedKey = _saveDocumentParams.Data.ViewRightsType
                ' The rights type picks which detail fields get a value: 0 fills the owner, 3
                ' fills reference point, role and role level, 4 fills the cost center and 6 the
                ' cost center group. Types 1, 2 and 5 need nothing beyond the type itself.
                Select Case _saveDocumentParams.Data.ViewRightsType
                    Case 0
                        ' For a stored document the owner's full name is already in the data, so
                        ' no lookup is made.
                        .OwnerControl.SetBrowseFieldValues(_saveDocumentParams.Data.ViewRightsOwner, _saveDocumentParams.Data.ViewRightsOwnerFullName, "", Nothing)
                    Case 1, 2, 5
                    Case 3
                        .ReferencePointControl.SelectedKey = _saveDocumentParams.Data.ViewRightTypeRoleRefPoint
                        ' The stored value is converted to Integer for the role lookup, and CType
                        ' raises InvalidCastException if the text is not numeric.
                        .RoleControl.SetBrowseFieldValues(_saveDocumentParams.Data.ViewRightsTypeValue, GetHRRoleDescription(CType(_saveDocumentParams.Data.ViewRightsTypeValue, Integer)), "", Nothing)
                        .RoleLevelControl.SelectedKey = _saveDocumentParams.Data.ViewRightTypeRoleLevel
                    Case 4
                        .CostCenterControl.SetBrowseFieldValues(_saveDocumentParams.Data.ViewRightsTypeValue, GetCostCenterDescription(_saveDocumentParams.Data.ViewRightsTypeValue), "", Nothing)
                    Case 6
                        .CostCenterGroupControl.SelectedKey = _saveDocumentParams.Data.ViewRightsTypeValue
                End Select
            Else
                ' Same case layout as above, but read from the type definition; the owner's name
                ' is looked up through GetResourceFullName because the definition holds only the
                ' owner key.
                .RightsControl.SelectedKey = _saveDocumentParams.Data.TypeDefinition.ViewRightsType
                Select Case _saveDocumentParams.Data.TypeDefinition.ViewRightsType
                    Case 0
                        .OwnerControl.SetBrowseFieldValues(_saveDocumentParams.Data.TypeDefinition.ViewRightsOwner, GetResourceFullName(_saveDocumentParams.Data.TypeDefinition.ViewRightsOwner), "", Nothing)
                    Case 1, 2, 5
                    Case 3
                        .ReferencePointControl.SelectedKey = _saveDocumentParams.Data.TypeDefinition.ViewRightTypeRoleReferencePoint
                        .RoleControl.SetBrowseFieldValues(_saveDocumentParams.Data.TypeDefinition.ViewRightsTypeValue, GetHRRoleDescription(CType(_saveDocumentParams.Data.TypeDefinition.ViewRightsTypeValue, Integer)), "", Nothing)
                        .RoleLevelControl.SelectedKey = _saveDocumentParams.Data.TypeDefinition.ViewRightTypeRoleLevel
                    Case 4
                        .CostCenterControl.SetBrowseFieldValues(_saveDocumentParams.Data.TypeDefinition.ViewRightsTypeValue, GetCostCenterDescription(_saveDocumentParams.Data.TypeDefinition.ViewRightsTypeValue), "", Nothing)
                    Case 6
                        .CostCenterGroupControl.SelectedKey = _saveDocumentParams.Data.TypeDefinition.ViewRightsTypeValue
                End Select
            End If

            ' SetRightsValuesToSaveDocumentParameters later decides what to store from the Visible
            ' state of these controls, so the selected keys must be in place before this call.
            .UpdateControlsVisibility()
        End With

        ' The edit rights section also fills OwnerControl from the EditOwner field, which the view
        ' section does not do.
        With rightsEdit
            .DropDownControlSize = New Size(DropdownControlWidth, .RightsControl.Size.Height)
            .BrowseFieldControlSize = New Size(BrowseFieldControlWidth, .RoleControl.Size.Height)

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='EditRights']")

            .RightsControl.ClearItems()
            PopulateDropDownField(.RightsControl, fieldNode, "EditRights", False)

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='EditOwner']")

            PopulateBrowseField(.OwnerControl, fieldNode, "EditOwner", "")

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='EditRole']")

            PopulateBrowseField(.RoleControl, fieldNode, "EditRole", "")

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='EditRightsRoleLevel']")

            .RoleLevelControl.ClearItems()
            PopulateDropDownField(.RoleLevelControl, fieldNode, "EditRightsRoleLevel", False)

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='EditRightsRoleRefPoint']")

            .ReferencePointControl.ClearItems()
            PopulateDropDownField(.ReferencePointControl, fieldNode, "EditRightsRoleRefPoint", False)

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='EditRightsCostCenter']")

            PopulateBrowseField(.CostCenterControl, fieldNode, "EditRightsCostCenter", "")

            fieldNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='EditRightsCostCenterGroups']")

            .CostCenterGroupControl.ClearItems()
            PopulateDropDownField(.CostCenterGroupControl, fieldNode, "EditRightsCostCenterGroups", False)

            ' For a stored document the edit rights live in the Owner fields of the data, not in
            ' fields named EditRights.
            If _saveDocumentParams.Data.IsSavedToSynergy AndAlso _saveDocumentParams.SaveAsMode <> SaveAsModes.NewDocument Then
                .RightsControl.SelectedKey = _saveDocumentParams.Data.OwnerType

                Select Case _saveDocumentParams.Data.OwnerType
                    Case 0
                        .OwnerControl.SetBrowseFieldValues(_saveDocumentParams.Data.Owner, _saveDocumentParams.Data.OwnerFullname, "", Nothing)
                    Case 1, 2, 5
                    Case 3
                        .ReferencePointControl.SelectedKey = _saveDocumentParams.Data.OwnerTypeRoleRefPoint
                        .RoleControl.SetBrowseFieldValues(_saveDocumentParams.Data.OwnerTypeValue, GetHRRoleDescription(CType(_saveDocumentParams.Data.OwnerTypeValue, Integer)), "", Nothing)
                        .RoleLevelControl.SelectedKey = _saveDocumentParams.Data.OwnerTypeRoleLevel
                    Case 4
                        .CostCenterControl.SetBrowseFieldValues(_saveDocumentParams.Data.OwnerTypeValue, GetCostCenterDescription(_saveDocumentParams.Data.OwnerTypeValue), "", Nothing)
                    Case 6
                        .CostCenterGroupControl.SelectedKey = _saveDocumentParams.Data.OwnerTypeValue
                End Select
            Else
                ' The type definition keeps the edit rights under EditRights names, which are
                ' mapped back onto the Owner fields when saving.
                .RightsControl.SelectedKey = _saveDocumentParams.Data.TypeDefinition.EditRightsType
                Select Case _saveDocumentParams.Data.TypeDefinition.EditRightsType
                    Case 0
                        .OwnerControl.SetBrowseFieldValues(_saveDocumentParams.Data.TypeDefinition.EditRightsOwner, GetResourceFullName(_saveDocumentParams.Data.TypeDefinition.EditRightsOwner), "", Nothing)
                    Case 1, 2, 5
                    Case 3
                        .ReferencePointControl.SelectedKey = _saveDocumentParams.Data.TypeDefinition.EditRightTypeRoleReferencePoint
                        .RoleControl.SetBrowseFieldValues(_saveDocumentParams.Data.TypeDefinition.EditRightsTypeValue, GetHRRoleDescription(CType(_saveDocumentParams.Data.TypeDefinition.EditRightsTypeValue, Integer)), "", Nothing)
                        .RoleLevelControl.SelectedKey = _saveDocumentParams.Data.TypeDefinition.EditRightTypeRoleLevel
                    Case 4
                        .CostCenterControl.SetBrowseFieldValues(_saveDocumentParams.Data.TypeDefinition.EditRightsTypeValue, GetCostCenterDescription(_saveDocumentParams.Data.TypeDefinition.EditRightsTypeValue), "", Nothing)
                    Case 6
                        .CostCenterGroupControl.SelectedKey = _saveDocumentParams.Data.TypeDefinition.EditRightsTypeValue
                End Select
            End If

            ' Runs after the selections are set, as for rightsView.
            .UpdateControlsVisibility()
        End With

        ' With no save mode option selected, the visibility of xppnlRights is left as it already
        ' is.
        If optFieldDocumentSaveAsMode.SelectedItem IsNot Nothing Then
            Select Case optFieldDocumentSaveAsMode.SelectedItem.Name
                Case "OptExisting" 'base on Version
                    ' A marked ("M") version skips the first branch and ends at the hide below.
                    ' The panel shows only when the active version is the version being saved, and
                    ' then only if the type definition uses an owner.
                    If _originalSaveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _originalSaveDocumentParams.Data.TypeDefinition.VersionType = "M" Then
                        'Donot popu rights set at previous version
                    ElseIf _saveDocumentParams.Data.ActiveVersion = _saveDocumentParams.Data.Version Then
                        xppnlRights.Visible = _saveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _saveDocumentParams.Data.TypeDefinition.UseOwner
                        ' Exit Sub is needed so the hide that follows does not override the
                        ' visibility just set.
                        Exit Sub
                    End If

                    xppnlRights.Visible = False

                Case "OptNewDoc"
                    ' A new document shows the panel whenever its type definition uses an owner,
                    ' whatever the version.
                    xppnlRights.Visible = _saveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _saveDocumentParams.Data.TypeDefinition.UseOwner
                Case "OptNewVersion"
                    ' Version types S, U and M keep the panel hidden for a new version. For
                    ' example, with type "S" the Not(...) is False, the If fails and the panel is
                    ' hidden; any other type shows it only when the active version is the current
                    ' one and the definition uses an owner.
                    If _originalSaveDocumentParams.Data.TypeDefinition IsNot Nothing _
                        AndAlso Not (
                                _originalSaveDocumentParams.Data.TypeDefinition.VersionType = "S" _
                            OrElse _originalSaveDocumentParams.Data.TypeDefinition.VersionType = "U" _
                            OrElse _originalSaveDocumentParams.Data.TypeDefinition.VersionType = "M") _
                        AndAlso _saveDocumentParams.Data.ActiveVersion = _saveDocumentParams.Data.Version Then
                        xppnlRights.Visible = _saveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso _saveDocumentParams.Data.TypeDefinition.UseOwner
                        Exit Sub
                    End If

                    xppnlRights.Visible = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Copies the rights into _saveDocumentParams.Data. A visible panel means the controls are the
    ''' source. A hidden panel means the original parameters (existing document, new version) or the
    ''' type definition defaults (new document) are the source. Any save mode not listed leaves the
    ''' rights unchanged.
    ''' </summary>
    Private Sub SetRightsValuesToSaveDocumentParameters()

        With _saveDocumentParams.Data
            Select Case _saveDocumentParams.SaveAsMode
                Case SaveAsModes.ExistingDocument, SaveAsModes.NewVersion
                    ' With the panel hidden, any edits are discarded and the rights revert to the
                    ' values from the original parameters. A new version also takes the rights
                    ' edited in the panel when it is shown.
                    If xppnlRights.Visible Then

                        ' SelectedKey is converted with CType, so it must hold a numeric key; both
                        ' callers run ValidateForm before reaching here.
                        .ViewRightsType = CType(rightsView.RightsControl.SelectedKey, Integer)

                        ' Hidden role level and reference point controls are stored as 0 and
                        ' Nothing, so a value chosen under an earlier rights type is not kept.
                        If rightsView.RoleLevelControl.Visible Then
                            .ViewRightTypeRoleLevel = CType(rightsView.RoleLevelControl.SelectedKey, Integer)
                        Else
                            .ViewRightTypeRoleLevel = 0
                        End If

                        If rightsView.ReferencePointControl.Visible Then
                            .ViewRightTypeRoleRefPoint = rightsView.ReferencePointControl.SelectedKey
                        Else
                            .ViewRightTypeRoleRefPoint = Nothing
                        End If

                        ' Select Case True takes the first visible control in this order: role,
                        ' cost center, cost center group. With none visible, for example for owner
                        ' rights, the value is cleared to Nothing.
                        Select Case True
                            Case rightsView.RoleControl.Visible
                                .ViewRightsTypeValue = rightsView.RoleControl.Text
                            Case rightsView.CostCenterControl.Visible
                                .ViewRightsTypeValue = rightsView.CostCenterControl.Text
                            Case rightsView.CostCenterGroupControl.Visible
                                .ViewRightsTypeValue = rightsView.CostCenterGroupControl.SelectedKey
                            Case Else
                                .ViewRightsTypeValue = Nothing
                        End Select

                        ' The edit rights go into the Owner fields; the save parameters have no
                        ' separate EditRights fields.
                        .OwnerType = CType(rightsEdit.RightsControl.SelectedKey, Integer)

                        If rightsEdit.RoleLevelControl.Visible Then
                            .OwnerTypeRoleLevel = CType(rightsEdit.RoleLevelControl.SelectedKey, Integer)
                        Else
                            .OwnerTypeRoleLevel = 0
                        End If

                        If rightsEdit.ReferencePointControl.Visible Then
                            .OwnerTypeRoleRefPoint = rightsEdit.ReferencePointControl.SelectedKey
                        Else
                            .OwnerTypeRoleRefPoint = Nothing
                        End If

                        ' With OwnerControl hidden, Owner and OwnerFullname keep whatever value
                        ' they already had instead of being cleared. Converting Text to Integer
                        ' fails on non-numeric text.
                        If rightsEdit.OwnerControl.Visible Then
                            .Owner = CType(rightsEdit.OwnerControl.Text, Integer)
                            .OwnerFullname = CType(rightsEdit.OwnerControl.Description, String)
                        End If

                        Select Case True
                            Case rightsEdit.RoleControl.Visible
                                .OwnerTypeValue = rightsEdit.RoleControl.Text
                            Case rightsEdit.CostCenterControl.Visible
                                .OwnerTypeValue = rightsEdit.CostCenterControl.Text
                            Case rightsEdit.CostCenterGroupControl.Visible
                                .OwnerTypeValue = rightsEdit.CostCenterGroupControl.SelectedKey
                            Case Else
                                .OwnerTypeValue = Nothing
                        End Select

                    Else

                        ' Restores every rights field from the parameters captured before any
                        ' edits. OwnerFullname is not restored here and keeps its current value.
                        .ViewRightsType = _originalSaveDocumentParams.Data.ViewRightsType
                        .ViewRightTypeRoleLevel = _originalSaveDocumentParams.Data.ViewRightTypeRoleLevel
                        .ViewRightTypeRoleRefPoint = _originalSaveDocumentParams.Data.ViewRightTypeRoleRefPoint
                        .ViewRightsTypeValue = _originalSaveDocumentParams.Data.ViewRightsTypeValue
                        .OwnerType = _originalSaveDocumentParams.Data.OwnerType
                        .OwnerTypeRoleLevel = _originalSaveDocumentParams.Data.OwnerTypeRoleLevel
                        .OwnerTypeRoleRefPoint = _originalSaveDocumentParams.Data.OwnerTypeRoleRefPoint
                        .OwnerTypeValue = _originalSaveDocumentParams.Data.OwnerTypeValue
                        .Owner = _originalSaveDocumentParams.Data.Owner

                    End If

                ' Same control reading as the branch above, but a hidden panel falls back to the
                ' type definition instead of the original parameters.
                Case SaveAsModes.NewDocument

                    If xppnlRights.Visible Then

                        .ViewRightsType = CType(rightsView.RightsControl.SelectedKey, Integer)

                        If rightsView.RoleLevelControl.Visible Then
                            .ViewRightTypeRoleLevel = CType(rightsView.RoleLevelControl.SelectedKey, Integer)
                        Else
                            .ViewRightTypeRoleLevel = 0
                        End If

                        If rightsView.ReferencePointControl.Visible Then
                            .ViewRightTypeRoleRefPoint = rightsView.ReferencePointControl.SelectedKey
                        Else
                            .ViewRightTypeRoleRefPoint = Nothing
                        End If

                        Select Case True
                            Case rightsView.RoleControl.Visible
                                .ViewRightsTypeValue = rightsView.RoleControl.Text
                            Case rightsView.CostCenterControl.Visible
                                .ViewRightsTypeValue = rightsView.CostCenterControl.Text
                            Case rightsView.CostCenterGroupControl.Visible
                                .ViewRightsTypeValue = rightsView.CostCenterGroupControl.SelectedKey
                            Case Else
                                .ViewRightsTypeValue = Nothing
                        End Select

                        .OwnerType = CType(rightsEdit.RightsControl.SelectedKey, Integer)

                        If rightsEdit.RoleLevelControl.Visible Then
                            .OwnerTypeRoleLevel = CType(rightsEdit.RoleLevelControl.SelectedKey, Integer)
                        Else
                            .OwnerTypeRoleLevel = 0
                        End If

                        If rightsEdit.ReferencePointControl.Visible Then
                            .OwnerTypeRoleRefPoint = rightsEdit.ReferencePointControl.SelectedKey
                        Else
                            .OwnerTypeRoleRefPoint = Nothing
                        End If

                        If rightsEdit.OwnerControl.Visible Then
                            .Owner = CType(rightsEdit.OwnerControl.Text, Integer)
                            .OwnerFullname = CType(rightsEdit.OwnerControl.Description, String)
                        End If

                        Select Case True
                            Case rightsEdit.RoleControl.Visible
                                .OwnerTypeValue = rightsEdit.RoleControl.Text
                            Case rightsEdit.CostCenterControl.Visible
                                .OwnerTypeValue = rightsEdit.CostCenterControl.Text
                            Case rightsEdit.CostCenterGroupControl.Visible
                                .OwnerTypeValue = rightsEdit.CostCenterGroupControl.SelectedKey
                            Case Else
                                .OwnerTypeValue = Nothing
                        End Select

                    Else

                        ' The definition's EditRights values fill the Owner fields, the same
                        ' mapping PrepareRightsPanel uses in the other direction.
                        .ViewRightsType = .TypeDefinition.ViewRightsType
                        .ViewRightTypeRoleLevel = .TypeDefinition.ViewRightTypeRoleLevel
                        .ViewRightTypeRoleRefPoint = .TypeDefinition.ViewRightTypeRoleReferencePoint
                        .ViewRightsTypeValue = .TypeDefinition.ViewRightsTypeValue
                        .OwnerType = .TypeDefinition.EditRightsType
                        .OwnerTypeRoleLevel = .TypeDefinition.EditRightTypeRoleLevel
                        .OwnerTypeRoleRefPoint = .TypeDefinition.EditRightTypeRoleReferencePoint
                        .OwnerTypeValue = .TypeDefinition.EditRightsTypeValue
                        .Owner = .TypeDefinition.EditRightsOwner

                    End If

            End Select
        End With

    End Sub

    ''' <summary>
    ''' Handles reference point changes from both editors, since a change can alter which fields are
    ''' mandatory.
    ''' </summary>
    Private Sub RightsControl_ReferencePointChanged(ByVal referencePoint As System.String) Handles rightsEdit.ReferencePointChanged, rightsView.ReferencePointChanged
        EvaluateMandatoryControls()
    End Sub

    Private Sub RightsControl_RoleLevelChanged() Handles rightsEdit.RoleLevelChanged, rightsView.RoleLevelChanged
        'Update panel is necessary because the OwnerControl goes below the rigths one when in Role
        xppnlRights.PanelState = XPPanelState.Header
        ' Setting Header before Visible ensures the panel goes through a state change even if it
        ' was already visible.
        xppnlRights.PanelState = XPPanelState.Visible
    End Sub

    ''' <summary>
    ''' Only the edit rights editor triggers the mandatory check on a rights change; a change in
    ''' rightsView does not reach this handler.
    ''' </summary>
    Private Sub rightsEdit_RightsChanged(ByVal rights As System.String) Handles rightsEdit.RightsChanged
        EvaluateMandatoryControls()
    End Sub

    ''' <summary>
    ''' When the draft button is hidden, Save moves into its position so no empty slot is left among
    ''' the buttons.
    ''' </summary>
    Private Sub PrepareButtonsPanel()
        If _saveDocumentParams.ShowSaveAsDraftButton Then
            btnSaveAsDraft.Visible = True
        Else
            btnSave.Location = btnSaveAsDraft.Location
            btnSaveAsDraft.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Draft status is set before validation, so if ValidateForm fails the status stays Draft in
    ''' the parameters until btnSave clears it.
    ''' </summary>
    Private Sub btnSaveAsDraft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAsDraft.Click
        _saveDocumentParams.Data.Status = Client.StatusRecord.Draft
        SaveButtonClicked()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Marks Status as empty and not dirty, which undoes a Draft status left by an earlier
        ' draft click whose validation failed.
        _saveDocumentParams.Data.MetadataProperties("Status").IsNothing = True

        _saveDocumentParams.Data.SetDirty("Status", False)

        ' With automatic mapping checked, the account and contact browse fields are cleared before
        ' validation so the manual entries are not saved. Controls.Find searches child controls
        ' recursively, and the (0) index needs a control named AccContactID to exist.
        If checkFieldAutoMap.Checked _
            AndAlso Not IsNothing(browseFieldAccount) Then
            browseFieldAccount.SetBrowseFieldValues("", "", "", Nothing)
            DirectCast(Controls.Find("AccContactID", True)(0), Controls.BrowserFieldControl).SetBrowseFieldValues("", "", "", Nothing)
        End If

        SaveButtonClicked()
    End Sub

    ''' <summary>
    ''' Fills the parameters without closing the form or changing the save mode, for callers that
    ''' drive the save themselves. Returns False when validation fails, leaving the parameters
    ''' unwritten.
    ''' </summary>
    Public Function FillDocumentParameter() As Boolean

        'To do nothing the checkbox of contact when check is true
        If checkFieldAutoMap.Checked _
            AndAlso Not IsNothing(browseFieldAccount) Then
            browseFieldAccount.SetBrowseFieldValues("", "", "", Nothing)
            DirectCast(Controls.Find("AccContactID", True)(0), Controls.BrowserFieldControl).SetBrowseFieldValues("", "", "", Nothing)
        End If

        If ValidateForm() Then
            SetAllSaveDocumentParameters()
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Writes every section of the form into _saveDocumentParams. RemoveUnusedValues runs last,
    ''' after every setter has written its values.
    ''' </summary>
    Private Sub SetAllSaveDocumentParameters()
        SetAssortmentValuesToSaveDocumentParameters()
        SetIntegerFieldsToNothing()
        SetVersionToSaveDocumentParameters()
        SetRightsValuesToSaveDocumentParameters()
        SetTaggingValuesToSaveDocumentParameters()
        SetPublishValuesToSaveDocumentParameters()
        SetSaveAsDocBodyOrAtthToSaveDocumentParameters()
        RemoveUnusedValues()
    End Sub

    ''' <summary>
    ''' Validation failure leaves the dialog open and the parameters unwritten.
    ''' </summary>
    Private Sub SaveButtonClicked()

        If Not ValidateForm() Then
            Exit Sub
        End If

        SetAllSaveDocumentParameters()

        'If the document has a marked version, it can not be edited or re-saved. But it can be saved as a new version.
        If _originalSaveDocumentParams.Data.TypeDefinition IsNot Nothing _
            AndAlso _originalSaveDocumentParams.Data.TypeDefinition.VersionType = "M" _
            AndAlso _saveDocumentParams.SaveAsMode = SaveAsModes.ExistingDocument Then

            ' ExistingDocument and NewVersion share one branch in
            ' SetRightsValuesToSaveDocumentParameters, so switching the mode after the values are
            ' written does not change the rights already stored.
            _saveDocumentParams.SaveAsMode = SaveAsModes.NewVersion

        End If

        ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
        ' caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

#Region " Cancel "

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' The working parameters are replaced by the result of Clone on the original, so the
        ' edited object is dropped and the caller reads the values from before the dialog opened.
        _saveDocumentParams = _originalSaveDocumentParams.Clone()

        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


#End Region

End Class
