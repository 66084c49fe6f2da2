' Shows, hides and relabels the add-in's Outlook menu controls. Three visibility routines each
' read an ordered preference array, map each numeric entry to one button field and pass that
' button to SetButtonBehavior. They then set their popup's Visible flag and call the matching
' Render method, but only when showing. The reset flag changes only the argument given to the
' preference lookup, which becomes False; the buttons still receive the caller's visible value.
' RefreshMenuCaption walks the class's menu fields and assigns their captions, skipping any
' control that is still Nothing.
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.OfficeCore
Imports BrimeDor.Office.OfficeCore.SystemSetting.Group
Imports BrimeDor.Office.Personalization
Imports BrimeDor.Office.Resources
Imports BrimeDor.Office.Models
Imports BrimeDor.Office.OfficeCore.Modules
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Outlook
Imports Microsoft.Office.Tools.Common
Imports System.Globalization
Imports BrimeDor.Office.PlugInModel

''' <summary>
''' Calvetro Synergy Add In
''' </summary>
<Global.System.Security.Permissions.PermissionSet(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Partial Public NotInheritable Class CalvetroAddIn
    Inherits Global.Microsoft.Office.Tools.Outlook.OutlookAddInBase

    ''' <summary>
    ''' Drives the My work popup from two preference lists: a normal list and a lower list. Each
    ''' list maps its own numbers to its own set of buttons, so the same number selects different
    ''' buttons in each list. Buttons are handled in the order the entries appear in each array.
    ''' After that the popup's visibility is set, and it is rendered only when visible is True.
    ''' </summary>
    Private Sub SetMyWorkMenuButtonsVisibility(Optional visible As Boolean = True, Optional reset As Boolean = False)
        ' IIf makes the lookup argument False whenever reset is True, whatever visible holds. When
        ' reset is False the lookup gets visible. For example, reset=True with visible=True asks
        ' GetPreference(False), yet each matched button is still passed visible=True.
        Dim aryNormalPref() As String = GetPreference(IIf(reset, False, visible))
        Dim aryLowerPref() As String = GetLowerPreference(IIf(reset, False, visible))
        ' One counter serves both loops; each For statement restarts it at 0.
        Dim cnt As Integer

        'Preference for placing MyWorkMenuButtons to the root
        If Not aryNormalPref Is Nothing Then
            ' A zero-length array gives UBound -1, so the loop body never runs. A Nothing array is
            ' skipped by the If above.
            For cnt = 0 To UBound(aryNormalPref)
                ' The entries are strings compared against integer case values, so each entry is
                ' converted to a number for the match; "3" selects the explorer button. There is
                ' no Case 9, so 9 and any other unlisted value fall through with no action.
                Select Case aryNormalPref(cnt)
                    Case 1 : SetButtonBehavior(_myHomepageMenuButton, visible, reset, True)
                    Case 2 : SetButtonBehavior(_myPreferencesMenuButton, visible, reset, True)
                    Case 3 : SetButtonBehavior(_myExplorerMenuButton, visible, reset, True)
                    Case 4 : SetButtonBehavior(_myCalendarMenuButton, visible, reset, True)
                    Case 5 : SetButtonBehavior(_myPlanningMenuButton, visible, reset, True)
                    Case 6 : SetButtonBehavior(_myNewsMenuButton, visible, reset, True)
                    Case 7 : SetButtonBehavior(_myCreateMenuButton, visible, reset, True)
                    Case 8 : SetButtonBehavior(_myFavouritesMenuButton, visible, reset, True)
                    Case 10 : SetButtonBehavior(_myWorkflowMenuButton, visible, reset, True)
                    Case 11 : SetButtonBehavior(_myMeMenuButton, visible, reset, True)
                    Case 12 : SetButtonBehavior(_myHistoryMenuButton, visible, reset, True)
                    Case 13 : SetButtonBehavior(_myRecentMenuButton, visible, reset, True)
                    Case 14 : SetButtonBehavior(_myCatalogMenuButton, visible, reset, True)
                    Case 15 : SetButtonBehavior(_myForumMenuButton, visible, reset, True)
                End Select
            Next
        End If

        ' The lower list is matched against a separate set of cases, 1 to 10, and each selects a
        ' record-type button rather than one of the entries above.
        If Not aryLowerPref Is Nothing Then
            For cnt = 0 To UBound(aryLowerPref)
                Select Case aryLowerPref(cnt)
                    Case 1 : SetButtonBehavior(_myResourcesMenuButton, visible, reset, True)
                    Case 2 : SetButtonBehavior(_myAccountsMenuButton, visible, reset, True)
                    Case 3 : SetButtonBehavior(_myRequestsMenuButton, visible, reset, True)
                    Case 4 : SetButtonBehavior(_myItemsMenuButton, visible, reset, True)
                    Case 5 : SetButtonBehavior(_myProjectsMenuButton, visible, reset, True)
                    Case 6 : SetButtonBehavior(_myDocumentsMenuButton, visible, reset, True)
                    Case 7 : SetButtonBehavior(_myAssetsMenuButton, visible, reset, True)
                    Case 8 : SetButtonBehavior(_myInvoicesMenuButton, visible, reset, True)
                    Case 9 : SetButtonBehavior(_myOpportunitiesMenuButton, visible, reset, True)
                    Case 10 : SetButtonBehavior(_myQuotationsMenuButton, visible, reset, True)
                End Select
            Next
        End If

        ' The popup may not exist yet. Its visibility is set only after all listed buttons have
        ' been passed to SetButtonBehavior.
        If Not _myWorkMenuPopupMenu Is Nothing Then
            _myWorkMenuPopupMenu.Visible = visible
        End If

        ' Rendering is skipped when hiding, so a hide call changes only the button behaviour and
        ' the popup flag.
        If visible Then
            RenderMyWorkMenuButtons()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the My work routine, but it uses a single preference list from
    ''' GetCreatePreference and the create buttons for cases 1 to 10.
    ''' </summary>
    Private Sub SetCreateMenuButtonsVisibility(Optional visible As Boolean = True, Optional reset As Boolean = False)
        ' As above, reset forces False into the preference lookup, while the buttons below still
        ' receive visible.
        Dim aryPref() As String = GetCreatePreference(IIf(reset, False, visible))

        If Not aryPref Is Nothing Then
            Dim cnt As Integer

            ' Entries outside 1 to 10 match no case and are ignored. An empty array runs no
            ' iterations.
            For cnt = 0 To UBound(aryPref)
                Select Case aryPref(cnt)
                    Case 1 : SetButtonBehavior(_createResourceMenuButton, visible, reset, True)
                    Case 2 : SetButtonBehavior(_createAccountsMenuButton, visible, reset, True)
                    Case 3 : SetButtonBehavior(_createRequestMenuButton, visible, reset, True)
                    Case 4 : SetButtonBehavior(_createItemMenuButton, visible, reset, True)
                    Case 5 : SetButtonBehavior(_createProjectMenuButton, visible, reset, True)
                    Case 6 : SetButtonBehavior(_createDocumentMenuButton, visible, reset, True)
                    Case 7 : SetButtonBehavior(_createAssetsMenuButton, visible, reset, True)
                    Case 8 : SetButtonBehavior(_createInvoicesMenuButton, visible, reset, True)
                    Case 9 : SetButtonBehavior(_createOpportunitiesMenuButton, visible, reset, True)
                    Case 10 : SetButtonBehavior(_createQuotationsMenuButton, visible, reset, True)
                End Select
            Next
        End If

        ' Runs after the button loop, so the popup's visibility is applied last.
        If Not _createMenuPopupMenu Is Nothing Then
            _createMenuPopupMenu.Visible = visible
        End If

        ' RenderCreateMenuButtons runs only when showing.
        If visible Then
            RenderCreateMenuButtons()
        End If
    End Sub

    ''' <summary>
    ''' Reports differ from the other two menus: the popup and rendering depend on the user's
    ''' license type as well as on visible.
    ''' </summary>
    Private Sub SetReportMenuButtonsVisibility(Optional visible As Boolean = True, Optional reset As Boolean = False)
        ' isVisible is True only when visible is True and the license type is not
        ' EmployeeSelfService. For example, an EmployeeSelfService user with visible=True gets
        ' isVisible=False, so the lookup below gets False, the popup is hidden and rendering is
        ' skipped.
        Dim isVisible As Boolean = (Not OfficeCore.Resource.UserLicenseType = UserLicenseType.EmployeeSelfService) AndAlso visible
        ' The lookup gets isVisible rather than visible, and reset still forces False.
        Dim aryPref() As String = GetMenuModulesPreference(IIf(reset, False, isVisible))

        If Not aryPref Is Nothing Then
            Dim cnt As Integer

            For cnt = 0 To UBound(aryPref)
                ' The buttons receive visible, not isVisible. In the EmployeeSelfService example,
                ' every button the array lists is still passed True while its popup is hidden.
                ' Cases run from 1 to 12, and unlisted numbers are skipped.
                Select Case aryPref(cnt)
                    Case 1
                        SetButtonBehavior(_reportDocumentsMenuButton, visible, reset, True)
                    Case 2
                        SetButtonBehavior(_reportHRMMenuButton, visible, reset, True)
                    Case 3
                        SetButtonBehavior(_reportFinancialMenuButton, visible, reset, True)
                    Case 4
                        SetButtonBehavior(_reportLogisticsMenuButton, visible, reset, True)
                    Case 5
                        SetButtonBehavior(_reportCustomersMenuButton, visible, reset, True)
                    Case 6
                        SetButtonBehavior(_reportWorkflowMenuButton, visible, reset, True)
                    Case 7
                        SetButtonBehavior(_reportProjectMenuButton, visible, reset, True)
                    Case 8
                        SetButtonBehavior(_reportAssetsMenuButton, visible, reset, True)
                    Case 9
                        SetButtonBehavior(_reportCashflowMenuButton, visible, reset, True)
                    Case 10
                        SetButtonBehavior(_reportSystemMenuButton, visible, reset, True)
                    Case 11
                        SetButtonBehavior(_reportSuppliersMenuButton, visible, reset, True)
                    Case 12
                        SetButtonBehavior(_reportMarketingMenuButton, visible, reset, True)
                End Select
            Next
        End If

        If Not _reportsMenuPopupMenu Is Nothing Then
            ' The popup follows isVisible, so the license check decides it even when the caller
            ' passes True.
            _reportsMenuPopupMenu.Visible = isVisible
        End If

        ' Rendering uses the same license-adjusted flag as the popup.
        If isVisible Then
            RenderReportMenuButtons()
        End If
    End Sub

    ''' <summary>
    ''' Reassigns captions across the whole menu tree: the top popup, the My work buttons, the
    ''' create buttons, the report buttons and a few setting buttons. Every assignment is guarded,
    ''' so the method can run before some controls are built.
    ''' </summary>
    Private Sub RefreshMenuCaption()
        If Not _GALNENIXPopupMenu Is Nothing Then
            ' The top popup gets a fixed literal caption, not one from Term.String.
            _GALNENIXPopupMenu.Caption = "Synergy"
        End If

        If Not _loginMenuButton Is Nothing Then
            ' Every other caption comes from Term.String with a numeric key and an English text.
            _loginMenuButton.Caption = Term.String(290, "Login")
        End If

        If Not _quickSaveMenuButton Is Nothing Then
            _quickSaveMenuButton.Caption = Term.String(24522, "Save")
        End If

        If Not _saveAsMenuButton Is Nothing Then
            _saveAsMenuButton.Caption = Term.String(9879, "Save as")
        End If

        ' The My work popup's caption is not assigned here. GetUnreadWorkflow is called instead,
        ' and only when that popup exists.
        If Not _myWorkMenuPopupMenu Is Nothing Then
            Me.GetUnreadWorkflow()
        End If

        If Not _createMenuPopupMenu Is Nothing Then
            ' Key 20180 is also used for the My work create button below, so a change to that term
            ' affects both captions.
            _createMenuPopupMenu.Caption = Term.String(20180, "Create")
        End If

        If Not _reportsMenuPopupMenu Is Nothing Then
            _reportsMenuPopupMenu.Caption = Term.String(211, "Reports")
        End If

        If Not _downloadContactsMenuButton Is Nothing Then
            _downloadContactsMenuButton.Caption = Term.String(14214, "Download contacts")
        End If

        If Not _preferencesPopupMenu Is Nothing Then
            _preferencesPopupMenu.Caption = Term.String(35284, "Preferences")
        End If

        If Not _preferencesMenuButton Is Nothing Then
            _preferencesMenuButton.Caption = Term.String(16514, "Menu")
        End If

        If Not _preferencesSaveOptionsButton Is Nothing Then
            _preferencesSaveOptionsButton.Caption = Term.String(29256, "Save options")
        End If

        If Not _helpMenuButton Is Nothing Then
            _helpMenuButton.Caption = Term.String(6836, "Help")
        End If

        'RENDER MY WORK CAPTIONS
        If Not _myHomepageMenuButton Is Nothing Then
            _myHomepageMenuButton.Caption = Term.String(22512, "Homepage")
        End If

        If Not _myPreferencesMenuButton Is Nothing Then
            ' Key 35284 is shared with the preferences popup above.
            _myPreferencesMenuButton.Caption = Term.String(35284, "Preferences")
        End If

        If Not _updateSettingsMenuButton Is Nothing Then
            ' This button's caption is set here, but it has no case in the My work visibility
            ' mapping.
            _updateSettingsMenuButton.Caption = Term.String(8746, "Refresh")
        End If

        If Not _myExplorerMenuButton Is Nothing Then
            _myExplorerMenuButton.Caption = Term.String(838, "Explorer")
        End If

        If Not _myCalendarMenuButton Is Nothing Then
            _myCalendarMenuButton.Caption = Term.String(35338, "My calendar")
        End If

        If Not _myPlanningMenuButton Is Nothing Then
            _myPlanningMenuButton.Caption = Term.String(10285, "My planning")
        End If

        If Not _myNewsMenuButton Is Nothing Then
            _myNewsMenuButton.Caption = Term.String(32264, "News")
        End If

        If Not _myCreateMenuButton Is Nothing Then
            _myCreateMenuButton.Caption = Term.String(20180, "Create")
        End If

        If Not _myFavouritesMenuButton Is Nothing Then
            _myFavouritesMenuButton.Caption = Term.String(848, "Favourites")
        End If

        If Not _myWorkflowMenuButton Is Nothing Then
            _myWorkflowMenuButton.Caption = Term.String(35339, "My workflow")
        End If

        If Not _myMeMenuButton Is Nothing Then
            _myMeMenuButton.Caption = Term.String(808, "Me")
        End If

        If Not _myHistoryMenuButton Is Nothing Then
            _myHistoryMenuButton.Caption = Term.String(10703, "History")
        End If

        If Not _myRecentMenuButton Is Nothing Then
            _myRecentMenuButton.Caption = Term.String(394, "Recent")
        End If

        If Not _myCatalogMenuButton Is Nothing Then
            _myCatalogMenuButton.Caption = Term.String(32489, "Catalog")
        End If

        If Not _myForumMenuButton Is Nothing Then
            _myForumMenuButton.Caption = Term.String(14664, "Forum")
        End If

        If Not _myResourcesMenuButton Is Nothing Then
            ' The captions from here to the quotations button belong to the buttons that the lower
            ' preference list selects.
            _myResourcesMenuButton.Caption = Term.String(14211, "My resources")
        End If

        If Not _myAccountsMenuButton Is Nothing Then
            _myAccountsMenuButton.Caption = Term.String(35332, "My accounts")
        End If

        If Not _myRequestsMenuButton Is Nothing Then
            _myRequestsMenuButton.Caption = Term.String(35337, "My requests")
        End If

        If Not _myItemsMenuButton Is Nothing Then
            _myItemsMenuButton.Caption = Term.String(35331, "My items")
        End If

        If Not _myProjectsMenuButton Is Nothing Then
            _myProjectsMenuButton.Caption = Term.String(10219, "My projects")
        End If

        If Not _myDocumentsMenuButton Is Nothing Then
            _myDocumentsMenuButton.Caption = Term.String(35334, "My documents")
        End If

        If Not _myAssetsMenuButton Is Nothing Then
            _myAssetsMenuButton.Caption = Term.String(35333, "My assets")
        End If

        If Not _myInvoicesMenuButton Is Nothing Then
            _myInvoicesMenuButton.Caption = Term.String(35335, "My invoices")
        End If

        If Not _myOpportunitiesMenuButton Is Nothing Then
            _myOpportunitiesMenuButton.Caption = Term.String(35336, "My opportunities")
        End If

        If Not _myQuotationsMenuButton Is Nothing Then
            _myQuotationsMenuButton.Caption = Term.String(37348, "My quotations")
        End If
        'RENDER CREATE MENUS
        If Not _createResourceMenuButton Is Nothing Then
            ' The create captions use singular terms, while the report captions further down use
            ' their own keys.
            _createResourceMenuButton.Caption = Term.String(12, "Resource")
        End If

        If Not _createAccountsMenuButton Is Nothing Then
            _createAccountsMenuButton.Caption = Term.String(8, "Account")
        End If

        If Not _createRequestMenuButton Is Nothing Then
            _createRequestMenuButton.Caption = Term.String(16, "Request")
        End If

        If Not _createItemMenuButton Is Nothing Then
            _createItemMenuButton.Caption = Term.String(8702, "Item")
        End If

        If Not _createProjectMenuButton Is Nothing Then
            _createProjectMenuButton.Caption = Term.String(8657, "Project")
        End If

        If Not _createDocumentMenuButton Is Nothing Then
            _createDocumentMenuButton.Caption = Term.String(7226, "Document")
        End If

        If Not _createAssetsMenuButton Is Nothing Then
            _createAssetsMenuButton.Caption = Term.String(6562, "Asset")
        End If

        If Not _createInvoicesMenuButton Is Nothing Then
            _createInvoicesMenuButton.Caption = Term.String(8693, "Invoice")
        End If

        If Not _createOpportunitiesMenuButton Is Nothing Then
            _createOpportunitiesMenuButton.Caption = Term.String(34831, "Opportunity")
        End If

        If Not _createQuotationsMenuButton Is Nothing Then
            _createQuotationsMenuButton.Caption = Term.String(3819, "Quotation")
        End If

        'RENDER REPORTS MENUS
        If Not _reportDocumentsMenuButton Is Nothing Then
            ' Report button captions are set whether or not the license check in
            ' SetReportMenuButtonsVisibility hides the reports popup.
            _reportDocumentsMenuButton.Caption = Term.String(8550, "Documents")
        End If

        If Not _reportHRMMenuButton Is Nothing Then
            _reportHRMMenuButton.Caption = Term.String(32656, "HRM")
        End If

        If Not _reportFinancialMenuButton Is Nothing Then
            _reportFinancialMenuButton.Caption = Term.String(3426, "Financial")
        End If

        If Not _reportLogisticsMenuButton Is Nothing Then
            _reportLogisticsMenuButton.Caption = Term.String(19646, "Logistics")
        End If

        If Not _reportCustomersMenuButton Is Nothing Then
            _reportCustomersMenuButton.Caption = Term.String(61, "Customers")
        End If

        If Not _reportWorkflowMenuButton Is Nothing Then
            _reportWorkflowMenuButton.Caption = Term.String(224, "Workflow")
        End If

        If Not _reportProjectMenuButton Is Nothing Then
            ' Key 8657 is shared with the create project button, so both show the same text.
            _reportProjectMenuButton.Caption = Term.String(8657, "Project")
        End If

        If Not _reportAssetsMenuButton Is Nothing Then
            _reportAssetsMenuButton.Caption = Term.String(2264, "Assets")
        End If

        If Not _reportCashflowMenuButton Is Nothing Then
            _reportCashflowMenuButton.Caption = Term.String(26437, "Cash flow")
        End If

        If Not _reportSystemMenuButton Is Nothing Then
            _reportSystemMenuButton.Caption = Term.String(6358, "System")
        End If

        If Not _reportSuppliersMenuButton Is Nothing Then
            _reportSuppliersMenuButton.Caption = Term.String(25591, "Suppliers")
        End If

        If Not _reportMarketingMenuButton Is Nothing Then
            _reportMarketingMenuButton.Caption = Term.String(6436, "Marketing")
        End If

        If Not _folderSettingOverview Is Nothing Then
            ' This field is captioned here but does not appear in any of the visibility routines
            ' above.
            _folderSettingOverview.Caption = Term.String(39519, "Folder autosave")
        End If

        If Not _synergyWebAddressMenuButton Is Nothing Then
            ' This is the last guarded assignment; a control that is Nothing is simply left
            ' without a caption until a later call.
            _synergyWebAddressMenuButton.Caption = Term.String(24646, "Web address")
        End If

    End Sub
End Class
