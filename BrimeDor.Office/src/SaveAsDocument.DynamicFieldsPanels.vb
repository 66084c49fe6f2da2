' Rebuilds the save-as form's input fields that depend on the document type. Each call first
' releases the controls an earlier call created. It finds them by name anywhere in the form,
' clears their bindings, detaches their handlers and disposes them. It then creates a fresh
' control for each field that the type definition in _saveDocumentParams enables. Each new field
' is configured from a Field node in the SecDefinition section of _layoutXml and shares
' _mandatoryProvider and _mandatoryMessage; its mandatory state decides whether it goes to
' pnlDynamicMandatoryFields2 or ilpnlAdditionalFields. Long-lived controls (parent, security,
' publish and summary) are repopulated in place instead of recreated, and the form is resized once
' at the end.
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Controls.Free
Imports BrimeDor.Office.Naming
Imports BrimeDor.Office.ServiceContracts.DataContracts
Imports BrimeDor.Office.ServiceContracts.MessageContracts
Imports BrimeDor.Office.OfficeModel
Imports System.Drawing
Imports System.Linq

Partial Public Class SaveAsDocument
    Inherits Form

#Region "Fields"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds the fields in a fixed order: main document, then account with its auto-map box and
    ''' contact, opportunity, resource, project, company, assortment with its release dates, item
    ''' with serial number, entry and language, then the fixed security, publish and summary
    ''' controls. Passing True for skipMainDocument leaves the parent field as it is. Every field
    ''' placed on a panel is disposed before it is rebuilt, so repeated calls do not leave two
    ''' copies on the panels. A field whose usage setting is now off simply disappears.
    ''' </summary>
    Private Sub PrepareDynamicMandatoryAndAdditionalFieldsPanels(Optional skipMainDocument As Boolean = False)

        'Prepare Dynamic fields
        Dim ySpacing As Integer = 12
        Dim xSpacing As Integer = 0
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0

        ' The additional-fields panel is expanded on every call, whatever state it was left in.
        xppnlAdditionalFields.PanelState = XPPanelState.Expand

        '2.- Create the field controls, leaving then hidden in order to set their values

        '2.1- Prepare Main Document

        If skipMainDocument = False Then
            ' PrepareMainDocument resets and repopulates the parent-document field; skipping it
            ' keeps the current parent value and enabled state.
            PrepareMainDocument()
        End If


        '2.2- Create BrowserFieldControl: Account

        If Me.Controls.Find("checkFieldAutoMap", True).Count > 0 Then
            ' The search recurses into nested panels, so a box placed on either dynamic panel by
            ' an earlier call is found here and bound to the form field before it is released.
            checkFieldAutoMap = DirectCast(Me.Controls.Find("checkFieldAutoMap", True)(0), CheckFieldControl)
        End If
        ' A check box built earlier but never placed on a panel is not found above, yet is
        ' released all the same.
        If checkFieldAutoMap IsNot Nothing Then
            ' Bindings are cleared and the handler is detached before disposal, so the released
            ' box no longer pushes values into this form or calls
            ' checkFieldAutoMap_CheckBoxStateChanged.
            checkFieldAutoMap.DataBindings.Clear()
            RemoveHandler checkFieldAutoMap.CheckBoxStateChanged, AddressOf checkFieldAutoMap_CheckBoxStateChanged
            checkFieldAutoMap.Dispose()
        End If

        ' A new auto-map box is built on every call, but it only reaches a panel below when the
        ' type uses an account and the account field is shown.
        checkFieldAutoMap = CreateAutoMapCheckField()

        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("AssociatCode", True).Count > 0 Then
            ' Same recursive lookup as for the check box; AssociatCode is also the name passed to
            ' CreateBrowseField for the account field below.
            browseFieldAccount = DirectCast(Me.Controls.Find("AssociatCode", True)(0), BrowserFieldControl)
        End If
        ' As with the check box, an account field never placed on a panel is released too.
        If browseFieldAccount IsNot Nothing Then
            browseFieldAccount.DataBindings.Clear()
            RemoveHandler browseFieldAccount.BrowserField_OnChangeAfter, AddressOf browseFieldAccount_BrowserField_OnChangeAfter
            browseFieldAccount.Dispose()
        End If

        ' Reused for every layout lookup in this method; each SelectSingleNode result replaces the
        ' previous one.
        Dim fldXMLNode As Xml.XmlNode

        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("AccContactID", True).Count > 0 Then
            ' The contact field is not kept in a form field and has no handler, so it is only
            ' unbound and disposed. Disposing a WinForms control also removes it from its parent's
            ' Controls collection, which is why later Find calls see only the controls of the
            ' current call.
            Dim browseFieldAccountContact As BrowserFieldControl
            browseFieldAccountContact = DirectCast(Me.Controls.Find("AccContactID", True)(0), BrowserFieldControl)
            browseFieldAccountContact.DataBindings.Clear()
            browseFieldAccountContact.Dispose()
        End If

        Dim browseFieldAccountContact1 As BrowserFieldControl

        ' The usage setting drives two decisions. Its truth value decides whether the account and
        ' contact fields are built at all, and equality with UsageModes.Mandatory decides whether
        ' they are mandatory and so which panel gets them. The other usage settings below follow
        ' the same pattern.
        If _saveDocumentParams.Data.TypeDefinition.UseAccount Then

            ' Each field definition is a Field element in the SecDefinition section under any root
            ' element, selected by its Name attribute.
            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='AssociatCode']")

            'Create the control
            browseFieldAccount = CreateBrowseField("AssociatCode", fldXMLNode, _saveDocumentParams.Data.TypeDefinition.AccountLabel)

            ' Only the account field uses the alternate mandatory provider as well as the shared
            ' one.
            browseFieldAccount.UseParamExtra = True
            browseFieldAccount.AlwaysShowMandatoryIcon = False
            browseFieldAccount.UseAlternateMandatoryProvider = True
            browseFieldAccount.MandatoryProvider = _mandatoryProvider
            browseFieldAccount.AlternateMandatoryProvider = _alternateMandatoryProvider
            browseFieldAccount.MandatoryMessage = _mandatoryMessage
            ' Example: a usage mode of Mandatory gives Mandatory True and a place in
            ' pnlDynamicMandatoryFields2; any other enabled mode gives False and
            ' ilpnlAdditionalFields. OriginalMandatoryState stores this starting value next to the
            ' live flag.
            browseFieldAccount.Mandatory = _saveDocumentParams.Data.TypeDefinition.UseAccount = DocumentModel.Data.DocumentData.UsageModes.Mandatory
            browseFieldAccount.OriginalMandatoryState = browseFieldAccount.Mandatory
            ' When ShowAccountControl is false, the field is still created and assigned to
            ' browseFieldAccount but goes on no panel. Its contact field then stays off the panels
            ' too, because the contact copies this visibility below.
            browseFieldAccount.Visible = _saveDocumentParams.ShowAccountControl

            AddHandler browseFieldAccount.BrowserField_OnChangeAfter, AddressOf browseFieldAccount_BrowserField_OnChangeAfter

            'Add the control to the panel
            If browseFieldAccount.Visible Then
                ' The auto-map box is always added just before the account field and to the same
                ' panel, so the two move together between the mandatory and additional panels.
                If browseFieldAccount.Mandatory Then
                    pnlDynamicMandatoryFields2.Controls.Add(checkFieldAutoMap)
                    pnlDynamicMandatoryFields2.Controls.Add(browseFieldAccount)
                Else
                    ilpnlAdditionalFields.Controls.Add(checkFieldAutoMap)
                    ilpnlAdditionalFields.Controls.Add(browseFieldAccount)
                End If
            End If

            ''Create the browse search control for account and hide it
            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='AccContactID']")

            'Create the control
            browseFieldAccountContact1 = CreateBrowseField("AccContactID", fldXMLNode, "")

            browseFieldAccountContact1.AlwaysShowMandatoryIcon = False
            browseFieldAccountContact1.MandatoryProvider = _mandatoryProvider
            browseFieldAccountContact1.MandatoryMessage = _mandatoryMessage
            browseFieldAccountContact1.Mandatory = False
            browseFieldAccountContact1.OriginalMandatoryState = browseFieldAccount.Mandatory
            ' Both its visibility and its panel follow the account field. The contact therefore
            ' sits in the same panel as its account, or is left off together with it.
            browseFieldAccountContact1.Visible = browseFieldAccount.Visible


            'Add the control to the panel
            If browseFieldAccountContact1.Visible Then
                If browseFieldAccount.Mandatory Then
                    pnlDynamicMandatoryFields2.Controls.Add(browseFieldAccountContact1)
                Else
                    ilpnlAdditionalFields.Controls.Add(browseFieldAccountContact1)
                End If
            End If

        End If

        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("Opportunity", True).Count <> 0 Then
            browseFieldOpportunity.DataBindings.Clear()
            browseFieldOpportunity.Dispose()
        End If

        'Browse Field: Opportunity and Opportunities By Account
        If _saveDocumentParams.Data.TypeDefinition.UseOpportunity Then
            ' The Find runs after the account step, so it sees only the account field of this
            ' call. Example: AccountCode "A1" with the account field shown selects the
            ' OpportunitiesByAccount node. An empty AccountCode, a hidden account field or a type
            ' without accounts selects the Opportunities node.
            If Not String.IsNullOrEmpty(_saveDocumentParams.Data.AccountCode) AndAlso Me.Controls.Find("AssociatCode", True).Count > 0 AndAlso Me.Controls.Find("AssociatCode", True)(0).Visible Then
                fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='OpportunitiesByAccount']")
            Else
                fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='Opportunities']")
            End If

            ' Whichever layout node was chosen, the control is named Opportunity, the name the
            ' lookup above searches for.
            browseFieldOpportunity = CreateBrowseField("Opportunity", fldXMLNode, "")

            browseFieldOpportunity.UseParamExtra = True
            browseFieldOpportunity.AlwaysShowMandatoryIcon = False
            browseFieldOpportunity.MandatoryProvider = _mandatoryProvider
            browseFieldOpportunity.MandatoryMessage = _mandatoryMessage
            browseFieldOpportunity.Mandatory = _saveDocumentParams.Data.TypeDefinition.UseOpportunity = DocumentModel.Data.DocumentData.UsageModes.Mandatory
            browseFieldOpportunity.OriginalMandatoryState = browseFieldOpportunity.Mandatory
            ' The opportunity field has no visibility switch and is always placed on one of the
            ' two panels.
            If browseFieldOpportunity.Mandatory Then
                pnlDynamicMandatoryFields2.Controls.Add(browseFieldOpportunity)
            Else
                ilpnlAdditionalFields.Controls.Add(browseFieldOpportunity)
            End If
        End If


        'Browse Field: Resource
        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("Person", True).Count <> 0 Then
            Dim browseFieldPerson As BrowserFieldControl
            browseFieldPerson = DirectCast(Me.Controls.Find("Person", True)(0), BrowserFieldControl)
            browseFieldPerson.DataBindings.Clear()
            browseFieldPerson.Dispose()
        End If

        Dim browseFieldPerson1 As BrowserFieldControl

        ' Resource needs both its usage setting and ShowResourceControl. Inside this block Visible
        ' is therefore always True, and the visibility check before placement always passes.
        If _saveDocumentParams.Data.TypeDefinition.UseResource AndAlso _saveDocumentParams.ShowResourceControl Then
            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='Person']")

            'Create the control
            browseFieldPerson1 = CreateBrowseField("Person", fldXMLNode, _saveDocumentParams.Data.TypeDefinition.ResourceLabel)

            browseFieldPerson1.UseParamExtra = True
            browseFieldPerson1.AlwaysShowMandatoryIcon = False
            browseFieldPerson1.MandatoryProvider = _mandatoryProvider
            browseFieldPerson1.MandatoryMessage = _mandatoryMessage
            browseFieldPerson1.Mandatory = _saveDocumentParams.Data.TypeDefinition.UseResource = DocumentModel.Data.DocumentData.UsageModes.Mandatory
            browseFieldPerson1.OriginalMandatoryState = browseFieldPerson1.Mandatory
            browseFieldPerson1.Visible = _saveDocumentParams.ShowResourceControl

            ' With the EmployeeSelfService license the resource field is shown but disabled; its
            ' Mandatory flag is still set from the usage mode, as for other users.
            If OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.EmployeeSelfService Then
                browseFieldPerson1.Enabled = False
            End If

            'Add the control to the panel
            If browseFieldPerson1.Visible Then
                If browseFieldPerson1.Mandatory Then
                    pnlDynamicMandatoryFields2.Controls.Add(browseFieldPerson1)
                Else
                    ilpnlAdditionalFields.Controls.Add(browseFieldPerson1)
                End If
            End If
        End If

        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("ProjectNr", True).Count <> 0 Then
            Dim browseFieldProjectNr As BrowserFieldControl
            browseFieldProjectNr = DirectCast(Me.Controls.Find("ProjectNr", True)(0), BrowserFieldControl)
            browseFieldProjectNr.DataBindings.Clear()
            browseFieldProjectNr.Dispose()
        End If

        'Browse Field: Project
        If _saveDocumentParams.Data.TypeDefinition.UseProject Then
            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ProjectNr']")

            'Create the control
            Dim browseFieldProjectNr1 As BrowserFieldControl = CreateBrowseField("ProjectNr", fldXMLNode, "")

            browseFieldProjectNr1.UseParamExtra = True
            browseFieldProjectNr1.AlwaysShowMandatoryIcon = False
            browseFieldProjectNr1.MandatoryProvider = _mandatoryProvider
            browseFieldProjectNr1.MandatoryMessage = _mandatoryMessage
            browseFieldProjectNr1.Mandatory = _saveDocumentParams.Data.TypeDefinition.UseProject = DocumentModel.Data.DocumentData.UsageModes.Mandatory
            browseFieldProjectNr1.OriginalMandatoryState = browseFieldProjectNr1.Mandatory

            'Add the control to the panel
            If browseFieldProjectNr1.Mandatory Then
                pnlDynamicMandatoryFields2.Controls.Add(browseFieldProjectNr1)
            Else
                ilpnlAdditionalFields.Controls.Add(browseFieldProjectNr1)
            End If

        End If

        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("Company", True).Count <> 0 Then
            Dim browseFieldCompany As BrowserFieldControl
            browseFieldCompany = DirectCast(Me.Controls.Find("Company", True)(0), BrowserFieldControl)
            browseFieldCompany.DataBindings.Clear()
            browseFieldCompany.Dispose()
        End If

        'Browse Field: Company
        If _saveDocumentParams.Data.TypeDefinition.UseCompany Then
            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='Company']")


            'Create the control
            Dim browseFieldCompany1 As BrowserFieldControl = CreateBrowseField("Company", fldXMLNode, "")

            ' Company is set up like project, except that UseParamExtra keeps the control's
            ' default.
            browseFieldCompany1.AlwaysShowMandatoryIcon = False
            browseFieldCompany1.MandatoryProvider = _mandatoryProvider
            browseFieldCompany1.MandatoryMessage = _mandatoryMessage
            browseFieldCompany1.Mandatory = _saveDocumentParams.Data.TypeDefinition.UseCompany = DocumentModel.Data.DocumentData.UsageModes.Mandatory
            browseFieldCompany1.OriginalMandatoryState = browseFieldCompany1.Mandatory

            'Add the control to the panel
            If browseFieldCompany1.Mandatory Then
                pnlDynamicMandatoryFields2.Controls.Add(browseFieldCompany1)
            Else
                ilpnlAdditionalFields.Controls.Add(browseFieldCompany1)
            End If
        End If

        'Try to get a DropDownFieldControl in the Form
        If Me.Controls.Find("Class_01", True).Count <> 0 Then
            Dim dropdownAssortment As DropDownFieldControl
            dropdownAssortment = DirectCast(Me.Controls.Find("Class_01", True)(0), DropDownFieldControl)
            dropdownAssortment.DataBindings.Clear()
            RemoveHandler dropdownAssortment.ChangeListAfter, AddressOf dropdownAssortment_ChangeListAfter
            dropdownAssortment.Dispose()
        End If

        'Further more setting Date From and Date To controls
        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("ReleaseFrom", True).Count <> 0 Then
            Dim datefieldReleaseFrom As BrowserFieldControl
            datefieldReleaseFrom = DirectCast(Me.Controls.Find("ReleaseFrom", True)(0), BrowserFieldControl)
            datefieldReleaseFrom.DataBindings.Clear()
            datefieldReleaseFrom.Dispose()
        End If

        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("ReleaseTo", True).Count <> 0 Then
            Dim datefieldReleaseTo As BrowserFieldControl
            datefieldReleaseTo = DirectCast(Me.Controls.Find("ReleaseTo", True)(0), BrowserFieldControl)
            datefieldReleaseTo.DataBindings.Clear()
            datefieldReleaseTo.Dispose()
        End If


        'Browse Field: AssortmentCode
        If _saveDocumentParams.Data.TypeDefinition.UseAssortment Then
            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='Class_01']")

            'Create the control
            Dim dropdownAssortment As DropDownFieldControl = CreateDropDownField("Class_01", fldXMLNode, True)

            dropdownAssortment.AlwaysShowMandatoryIcon = False
            dropdownAssortment.MandatoryProvider = _mandatoryProvider
            dropdownAssortment.MandatoryMessage = _mandatoryMessage
            dropdownAssortment.Mandatory = _saveDocumentParams.Data.TypeDefinition.UseAssortment = DocumentModel.Data.DocumentData.UsageModes.Mandatory
            dropdownAssortment.OriginalMandatoryState = dropdownAssortment.Mandatory

            'Add the control to the panel
            If dropdownAssortment.Mandatory Then
                pnlDynamicMandatoryFields2.Controls.Add(dropdownAssortment)
            Else
                ilpnlAdditionalFields.Controls.Add(dropdownAssortment)
            End If

            'Creating date From and Date To controls for Assortment
            AddHandler dropdownAssortment.ChangeListAfter, AddressOf dropdownAssortment_ChangeListAfter

            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ReleaseFrom']")

            'Create the control
            Dim datetimeReleaseFrom As BrowserFieldControl = CreateBrowseField("ReleaseFrom", fldXMLNode, "")

            datetimeReleaseFrom.AlwaysShowMandatoryIcon = False
            datetimeReleaseFrom.MandatoryProvider = _mandatoryProvider
            datetimeReleaseFrom.MandatoryMessage = _mandatoryMessage
            ' Release dates are never mandatory themselves. They still follow the dropdown's
            ' mandatory state when choosing a panel, which keeps them in the same panel as the
            ' assortment.
            datetimeReleaseFrom.Mandatory = False
            datetimeReleaseFrom.OriginalMandatoryState = datetimeReleaseFrom.Mandatory

            'Add the control to the panel
            If dropdownAssortment.Mandatory Then
                pnlDynamicMandatoryFields2.Controls.Add(datetimeReleaseFrom)
            Else
                ilpnlAdditionalFields.Controls.Add(datetimeReleaseFrom)
            End If

            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ReleaseTo']")

            'Create the control
            Dim datetimeReleaseTo As BrowserFieldControl = CreateBrowseField("ReleaseTo", fldXMLNode, "")

            datetimeReleaseTo.AlwaysShowMandatoryIcon = False
            datetimeReleaseTo.MandatoryProvider = _mandatoryProvider
            datetimeReleaseTo.MandatoryMessage = _mandatoryMessage
            datetimeReleaseTo.Mandatory = False
            datetimeReleaseTo.OriginalMandatoryState = datetimeReleaseTo.Mandatory

            'Add the control to the panel
            If dropdownAssortment.Mandatory Then
                pnlDynamicMandatoryFields2.Controls.Add(datetimeReleaseTo)
            Else
                ilpnlAdditionalFields.Controls.Add(datetimeReleaseTo)
            End If
        End If


        'Browse Field: Item
        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("Item", True).Count <> 0 Then
            Dim browseFieldItem As BrowserFieldControl
            browseFieldItem = DirectCast(Me.Controls.Find("Item", True)(0), BrowserFieldControl)
            browseFieldItem.DataBindings.Clear()
            RemoveHandler browseFieldItem.BrowserField_OnChangeAfter, AddressOf browseFieldItem_BrowserField_OnChangeAfter
            browseFieldItem.Dispose()
        End If

        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("ItemSerialNumber", True).Count <> 0 Then
            Dim browseFieldItemSerialNumber As BrowserFieldControl
            browseFieldItemSerialNumber = DirectCast(Me.Controls.Find("ItemSerialNumber", True)(0), BrowserFieldControl)
            browseFieldItemSerialNumber.DataBindings.Clear()
            browseFieldItemSerialNumber.Dispose()
        End If

        ' The serial number is only considered inside this block. A type that uses serial numbers
        ' but not items gets no serial number field.
        If _saveDocumentParams.Data.TypeDefinition.UseItem Then
            ''Create the browse search control for Item and SerialNumber
            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='Item']")

            'Create the control
            Dim browseFieldItem1 As BrowserFieldControl = CreateBrowseField("Item", fldXMLNode, _saveDocumentParams.Data.TypeDefinition.ItemLabel)

            browseFieldItem1.UseParamExtra = True
            browseFieldItem1.AlwaysShowMandatoryIcon = False
            browseFieldItem1.MandatoryProvider = _mandatoryProvider
            browseFieldItem1.MandatoryMessage = _mandatoryMessage
            browseFieldItem1.Mandatory = _saveDocumentParams.Data.TypeDefinition.UseItem = DocumentModel.Data.DocumentData.UsageModes.Mandatory
            browseFieldItem1.OriginalMandatoryState = browseFieldItem1.Mandatory

            'Add the control to the panel
            If browseFieldItem1.Mandatory Then
                pnlDynamicMandatoryFields2.Controls.Add(browseFieldItem1)
            Else
                ilpnlAdditionalFields.Controls.Add(browseFieldItem1)
            End If

            AddHandler browseFieldItem1.BrowserField_OnChangeAfter, AddressOf browseFieldItem_BrowserField_OnChangeAfter

            If _saveDocumentParams.Data.TypeDefinition.UseSerialNumber Then
                fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ItemSerialNumber']")

                'Create the control
                Dim browseFieldItemSerialNumber1 As BrowserFieldControl = CreateBrowseField("ItemSerialNumber", fldXMLNode, "")

                browseFieldItemSerialNumber1.AlwaysShowMandatoryIcon = False
                browseFieldItemSerialNumber1.MandatoryProvider = _mandatoryProvider
                browseFieldItemSerialNumber1.MandatoryMessage = _mandatoryMessage
                ' The serial number's panel follows its own usage mode, not the item's. Example:
                ' an optional item with a mandatory serial number puts the item in
                ' ilpnlAdditionalFields and the serial number in pnlDynamicMandatoryFields2.
                browseFieldItemSerialNumber1.Mandatory = _saveDocumentParams.Data.TypeDefinition.UseSerialNumber = DocumentModel.Data.DocumentData.UsageModes.Mandatory
                browseFieldItemSerialNumber1.OriginalMandatoryState = browseFieldItemSerialNumber1.Mandatory

                'Add the control to the panel
                If browseFieldItemSerialNumber1.Mandatory Then
                    pnlDynamicMandatoryFields2.Controls.Add(browseFieldItemSerialNumber1)
                Else
                    ilpnlAdditionalFields.Controls.Add(browseFieldItemSerialNumber1)
                End If
            End If
        End If


        'Browse Field: Entry
        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("EntryKey", True).Count <> 0 Then
            Dim browseFieldEntry As BrowserFieldControl
            browseFieldEntry = DirectCast(Me.Controls.Find("EntryKey", True)(0), BrowserFieldControl)
            browseFieldEntry.DataBindings.Clear()
            browseFieldEntry.Dispose()
        End If

        ' Transaction usage controls the EntryKey field; its setup matches project.
        If _saveDocumentParams.Data.TypeDefinition.UseTransaction Then
            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='EntryKey']")

            'Create the control
            Dim browseFieldEntry1 As BrowserFieldControl = CreateBrowseField("EntryKey", fldXMLNode, "")

            browseFieldEntry1.AlwaysShowMandatoryIcon = False
            browseFieldEntry1.MandatoryProvider = _mandatoryProvider
            browseFieldEntry1.MandatoryMessage = _mandatoryMessage
            browseFieldEntry1.Mandatory = _saveDocumentParams.Data.TypeDefinition.UseTransaction = DocumentModel.Data.DocumentData.UsageModes.Mandatory
            browseFieldEntry1.OriginalMandatoryState = browseFieldEntry1.Mandatory

            'Add the control to the panel
            If browseFieldEntry1.Mandatory Then
                pnlDynamicMandatoryFields2.Controls.Add(browseFieldEntry1)
            Else
                ilpnlAdditionalFields.Controls.Add(browseFieldEntry1)
            End If
        End If


        'Browse Field: Language
        'Try to get a BrowserSearchControl in the Form
        If Me.Controls.Find("Language", True).Count <> 0 Then
            Dim browseFieldLanguage As BrowserFieldControl
            browseFieldLanguage = DirectCast(Me.Controls.Find("Language", True)(0), BrowserFieldControl)
            browseFieldLanguage.DataBindings.Clear()
            browseFieldLanguage.Dispose()
        End If

        ' Language usage controls the Language field, set up the same way.
        If _saveDocumentParams.Data.TypeDefinition.UseLanguageID Then
            fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='Language']")

            'Create the control
            Dim browseFieldLanguage1 As BrowserFieldControl = CreateBrowseField("Language", fldXMLNode, "")

            browseFieldLanguage1.AlwaysShowMandatoryIcon = False
            browseFieldLanguage1.MandatoryProvider = _mandatoryProvider
            browseFieldLanguage1.MandatoryMessage = _mandatoryMessage
            browseFieldLanguage1.Mandatory = _saveDocumentParams.Data.TypeDefinition.UseLanguageID = DocumentModel.Data.DocumentData.UsageModes.Mandatory
            browseFieldLanguage1.OriginalMandatoryState = browseFieldLanguage1.Mandatory

            If browseFieldLanguage1.Mandatory Then
                pnlDynamicMandatoryFields2.Controls.Add(browseFieldLanguage1)
            Else
                ilpnlAdditionalFields.Controls.Add(browseFieldLanguage1)
            End If
        End If

        'Browse Field Security
        fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='SecurityLevel']")

        ' The security dropdown is long-lived and never disposed here. Its items are cleared first
        ' so that PopulateDropDownField rebuilds the list from empty on every call.
        dropdownSecurity.ClearItems()

        PopulateDropDownField(dropdownSecurity, fldXMLNode, "SecurityLevel", False)

        ' Whether the level can be edited comes from the type definition. Typed text is limited to
        ' digits and at most 3 characters.
        dropdownSecurity.Enabled = _saveDocumentParams.Data.TypeDefinition.AllowEditSecurityLevel
        dropdownSecurity.DropDownTextFieldIsNumericOnly = True
        dropdownSecurity.DropDownTextFieldMaxLength = 3
        dropdownSecurity.ValueTextField = True
        ' The security, publish and summary controls are added to ilpnlAdditionalFields only when
        ' they are not already there. They are placed once, kept across calls and never moved to
        ' the mandatory panel.
        If Not ilpnlAdditionalFields.Controls.Contains(dropdownSecurity) Then
            ilpnlAdditionalFields.Controls.Add(dropdownSecurity)
        End If


        'Option for Is Publishing Article or not
        fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='NewsType']")

        ' The publish option field is reused the same way as the security dropdown: cleared, then
        ' repopulated.
        optFieldPublish.ClearItems()

        PopulateOptionsField(optFieldPublish, fldXMLNode, "")

        ' Example: AllowPublish True with ShowPublishAsControl False hides the option field, which
        ' also skips the default selection below.
        optFieldPublish.Visible = _saveDocumentParams.Data.TypeDefinition.AllowPublish AndAlso _saveDocumentParams.ShowPublishAsControl
        ' The minimum size keeps the current width and only sets a floor on the height, taken from
        ' MinimalOptionFieldHeight.
        optFieldPublish.MinimumSize = New Size(optFieldPublish.Width, MinimalOptionFieldHeight)

        If Not ilpnlAdditionalFields.Controls.Contains(optFieldPublish) Then
            ilpnlAdditionalFields.Controls.Add(optFieldPublish)
        End If

        'Populate Summary field
        fldXMLNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='FPIntroText']")

        ' The summary field is filled from the FPIntroText node but kept hidden here. Like the
        ' other long-lived controls, it is added to the panel only once.
        PopulateTextField(textFieldSummary, fldXMLNode, "")

        textFieldSummary.Visible = False

        If Not ilpnlAdditionalFields.Controls.Contains(textFieldSummary) Then
            ilpnlAdditionalFields.Controls.Add(textFieldSummary)
        End If

        'Set Publish default value
        If optFieldPublish.Visible Then
            ' The radio buttons are looked up by name across the whole form, so the option field
            ' must hold controls named OptNormal, OptFrontPage and OptHeadLine. Any NewsType other
            ' than FrontPage or HeadLine selects Normal.
            Select Case _saveDocumentParams.Data.NewsType
                Case DocumentModel.PublishUsageType.Normal
                    DirectCast(Me.Controls.Find("OptNormal", True)(0), RadioButton).Checked = True
                Case DocumentModel.PublishUsageType.FrontPage
                    DirectCast(Me.Controls.Find("OptFrontPage", True)(0), RadioButton).Checked = True
                Case DocumentModel.PublishUsageType.HeadLine
                    DirectCast(Me.Controls.Find("OptHeadLine", True)(0), RadioButton).Checked = True
                Case Else
                    DirectCast(Me.Controls.Find("OptNormal", True)(0), RadioButton).Checked = True
            End Select
        End If

        ' Sizing runs once, after all controls of this call have been added or released.
        ResizeForm(False)
    End Sub

    ''' <summary>
    ''' Resets the long-lived parent-document field instead of recreating it. It clears the bindings
    ''' and repopulates the field from the ParentID node. It empties the value when replies are not
    ''' allowed or the save targets an existing document or a new version. It then sets the enabled
    ''' state from the save mode and attaches the shared mandatory provider and message.
    ''' </summary>
    Private Sub PrepareMainDocument()
        'Main Document: Parent ID
        '-----------------------------------------------------------------------------------------------------------------------

        browseFieldParent.DataBindings.Clear()

        Dim fldXMLNode As Xml.XmlNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='ParentID']")

        PopulateBrowseField(browseFieldParent, fldXMLNode, "", "")

        ' Example: a type with AllowReplies False always starts with the field set to two empty
        ' strings and the Guid.Empty string. Without a type definition, the populated value is
        ' kept.
        If _saveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso Not _saveDocumentParams.Data.TypeDefinition.AllowReplies Then
            'not allow replies so value should be empty
            browseFieldParent.SetBrowseFieldValues("", "", Guid.Empty.ToString(), Nothing)
        End If

        'Parent ID
        browseFieldParent.Width = BrowseFieldControlWidth
        ' The overall width comes from BrowseFieldControlWidth, while the description box gets a
        ' fixed width of its own.
        browseFieldParent.DescriptionBoxWidth = 374

        ' For a new document, the field is enabled only when ShowMainDocumentControl is set, and
        ' left unchanged when there is no type definition. Saving into an existing document or as
        ' a new version clears and disables the parent. Any other mode keeps the enabled state it
        ' had.
        Select Case _saveDocumentParams.SaveAsMode

            Case Common.SaveAsModes.NewDocument
                If _saveDocumentParams.Data.TypeDefinition IsNot Nothing Then
                    browseFieldParent.Enabled = _saveDocumentParams.ShowMainDocumentControl
                End If
            Case Common.SaveAsModes.ExistingDocument, Common.SaveAsModes.NewVersion
                browseFieldParent.SetBrowseFieldValues("", "", Guid.Empty.ToString(), Nothing)
                browseFieldParent.Enabled = False
        End Select

        browseFieldParent.AlwaysShowMandatoryIcon = False
        browseFieldParent.MandatoryProvider = _mandatoryProvider
        browseFieldParent.MandatoryMessage = _mandatoryMessage

    End Sub


    Private Sub ResizeDynamicMandatoryAndAdditionalFieldsPanels()

    End Sub

    ''' <summary>
    ''' Each change of the security level list triggers EvaluateMandatoryControls.
    ''' </summary>
    Private Sub dropdownSecurity_ChangeListAfter(Sender As Object, e As EventArgs) Handles dropdownSecurity.ChangeListAfter
        EvaluateMandatoryControls()
    End Sub

#End Region

End Class
