' Handles the add-in's menu and ribbon clicks. Most command bar buttons open a fixed relative page
' through NavigateUrl, while ribbon handlers either forward to an existing menu handler or open
' pages through NavigateUrlCustomFolder. The search-type buttons run no search: they store the
' chosen kind in _selectedSearchEntity and update the picker's look, and the search text handlers
' then run the search. A silent login path disables both login buttons, logs in and raises
' ThreadComplete, and AfterDoLogin turns the buttons back on and sets _loginReady. The rendering
' and visibility methods build the top-level popup menu and show or enable the save commands from
' the current selection and folder permission, with catch-all blocks that keep exceptions from
' propagating.
Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Outlook
Imports BrimeDor.Office.OfficeModel.GenericModel
Imports BrimeDor.Office.PlugInModel
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.OfficeCore
Imports System.Reflection

<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), Global.System.Security.Permissions.PermissionSet(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Partial Public NotInheritable Class CalvetroAddIn
    Inherits Global.Microsoft.Office.Tools.Outlook.OutlookAddInBase

#Region "Command Bar Events"

#Region "My Menu"
    ''' <summary>
    ''' Each command bar click handler below ignores ctrl and cancel and only picks the page to
    ''' open. The second argument to NavigateUrl is always an empty string in this file.
    ''' </summary>
    Private Sub MyInvoicesButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        ' The query string asks for the transaction list filtered to one topic and to the user's
        ' own flow, 20 rows per page. The "+" signs are URL-encoded spaces, so the Requests filter
        ' value arrives as "To be invoiced".
        NavigateUrl("/LogTransactions.aspx?DontUseSettings=1&Refresh=Refresh&PageSize=20&Requests=To+be+invoiced&Topic=I&MyFlowOnly=on", "")
    End Sub
    Private Sub MyOpportunitiesButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/CRMOpportunities.aspx", "")
    End Sub

    ''' <summary>
    ''' The owner filter is the current resource's ID, concatenated as it is. For example,
    ''' ResourceID 42 produces "/CRMQuotations.aspx?Owner=42".
    ''' </summary>
    Private Sub MyQuotationsButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/CRMQuotations.aspx?Owner=" & OfficeCore.Resource.ResourceID, "")
    End Sub

    ''' <summary>
    ''' The Create handlers open either a type or category picker page (DocNewCatTypeList,
    ''' WflRequestTypes, CRMNewAccTypeList) or an edit page with BCAction=0. The menu wiring depends
    ''' on the signature (CommandBarButton, ByRef Boolean), so it must not change.
    ''' </summary>
    Private Sub CreateDocumentClick(ByVal ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/DocNewCatTypeList.aspx", "")
    End Sub
    Private Sub CreateResourceClick(ByVal ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/HRMResource.aspx?BCAction=0", "")
    End Sub
    Private Sub CreateItemClick(ByVal ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/LogItem.aspx?BCAction=0", "")
    End Sub
    Private Sub CreateRequestClick(ByVal ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/WflRequestTypes.aspx?Action=1&IsNew=1", "")
    End Sub
    Private Sub CreateProjectClick(ByVal ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/ProEdit.aspx?BCAction=0", "")
    End Sub
    Private Sub CreateAccountClick(ByVal ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/CRMNewAccTypeList.aspx?Action=1", "")
    End Sub
    Private Sub CreateInvoiceClick(ByVal ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/FinEntry.aspx?BCAction=0", "")
    End Sub
    Private Sub CreateAssetClick(ByVal ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/AssAsset.aspx?BCAction=0", "")
    End Sub

    Private Sub CreateOpportunityClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/CRMOpportunityMaint.aspx?BCAction=0", "")
    End Sub

    Private Sub CreateQuotationClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/CRMQuotationMaint.aspx?BCAction=0", "")
    End Sub
#Region "Download Contacts"
    ''' <summary>
    ''' Ribbon wrappers reuse the menu handlers by passing Nothing for the control and the literal
    ''' False for cancel. Because a literal is passed ByRef, any change the handler makes to cancel
    ''' is discarded. The called handler must not dereference ctrl.
    ''' </summary>
    Public Sub DownloadContactsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        ImportContactsClick(Nothing, False)
    End Sub
#End Region

#Region "Menu Preference"

#Region "Preference button"
    Public Sub EditMenuRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        PreferencesMenuClick(Nothing, False)
    End Sub
#End Region

#Region "Save Preference Options"
    ''' <summary>
    ''' Unlike the other wrappers, this one calls a handler that takes no arguments.
    ''' </summary>
    Public Sub EditSaveSettingsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        PreferencesSaveOptionsClick()
    End Sub
#End Region

    Public Sub UpdateSettingsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        UpdateSettingsMenuClick(Nothing, False)
    End Sub
#Region "Help"
    Public Sub HelpRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        HelpMenuClick(Nothing, False)
    End Sub
#End Region
#End Region

#End Region

#Region "My work"
#Region "Me"
    ''' <summary>
    ''' The ribbon version opens the same page as MeButtonClick, but goes through
    ''' NavigateUrlCustomFolder rather than NavigateUrl.
    ''' </summary>
    Public Sub MeRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/HRMResourceCard.aspx", "")
    End Sub
#End Region
#End Region

#Region "Search Control"
    ''' <summary>
    ''' The search runs on the contents of _searchTextBox. The entity to search is not passed here;
    ''' it is whatever the Search*Click handlers last stored in _selectedSearchEntity.
    ''' </summary>
    Private Sub SearchButtonClick()
        GetSynergySearchText(_searchTextBox)
    End Sub

    ''' <summary>
    ''' Selecting a search type copies the clicked menu item's Picture and Mask onto
    ''' _searchEntityButton, so the picker button shows the current choice. Picture and Mask are
    ''' copied together because the mask defines the transparent parts of the picture. The nine
    ''' handlers that follow differ only in the SearchEntity value they store.
    ''' </summary>
    Private Sub SearchDocumentClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        _selectedSearchEntity = SearchEntity.Documents
        _searchEntityButton.Picture = ctrl.Picture
        _searchEntityButton.Mask = ctrl.Mask
    End Sub

    Private Sub SearchResourceClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        _selectedSearchEntity = SearchEntity.Resources
        _searchEntityButton.Picture = ctrl.Picture
        _searchEntityButton.Mask = ctrl.Mask
    End Sub

    Private Sub SearchItemClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        _selectedSearchEntity = SearchEntity.Items
        _searchEntityButton.Picture = ctrl.Picture
        _searchEntityButton.Mask = ctrl.Mask
    End Sub

    Private Sub SearchRequestClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        _selectedSearchEntity = SearchEntity.Requests
        _searchEntityButton.Picture = ctrl.Picture
        _searchEntityButton.Mask = ctrl.Mask
    End Sub

    Private Sub SearchProjectClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        _selectedSearchEntity = SearchEntity.Projects
        _searchEntityButton.Picture = ctrl.Picture
        _searchEntityButton.Mask = ctrl.Mask
    End Sub

    Private Sub SearchAccountClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        _selectedSearchEntity = SearchEntity.Accounts
        _searchEntityButton.Picture = ctrl.Picture
        _searchEntityButton.Mask = ctrl.Mask
    End Sub

    Private Sub SearchInvoiceClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        _selectedSearchEntity = SearchEntity.Invoices
        _searchEntityButton.Picture = ctrl.Picture
        _searchEntityButton.Mask = ctrl.Mask
    End Sub

    Private Sub SearchAssetClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        _selectedSearchEntity = SearchEntity.Assets
        _searchEntityButton.Picture = ctrl.Picture
        _searchEntityButton.Mask = ctrl.Mask
    End Sub

    Private Sub SearchOpportunityClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        _selectedSearchEntity = SearchEntity.Opportunities
        _searchEntityButton.Picture = ctrl.Picture
        _searchEntityButton.Mask = ctrl.Mask
    End Sub

    Private Sub SearchQuotationClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        _selectedSearchEntity = SearchEntity.Quotations
        _searchEntityButton.Picture = ctrl.Picture
        _searchEntityButton.Mask = ctrl.Mask
    End Sub

#Region "Search Control Ribbon"
    ''' <summary>
    ''' The ribbon counterpart of the picker shows the current choice by copying the selected item's
    ''' Label onto _searchTypeRibbon instead of an image. It writes the same shared
    ''' _selectedSearchEntity field as the command bar handlers, so the last choice made in either
    ''' UI wins.
    ''' </summary>
    Public Sub SearchResourceRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        _selectedSearchEntity = SearchEntity.Resources
        _searchTypeRibbon.Label = _searchResourceRibbon.Label
    End Sub

    Public Sub SearchAccountsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        _selectedSearchEntity = SearchEntity.Accounts
        _searchTypeRibbon.Label = _searchAccountsRibbon.Label
    End Sub

    Public Sub SearchItemsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        _selectedSearchEntity = SearchEntity.Items
        _searchTypeRibbon.Label = _searchItemsRibbon.Label
    End Sub

    Public Sub SearchDocumentsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        _selectedSearchEntity = SearchEntity.Documents
        _searchTypeRibbon.Label = _searchDocumentsRibbon.Label
    End Sub

    Public Sub SearchProjectsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        _selectedSearchEntity = SearchEntity.Projects
        _searchTypeRibbon.Label = _searchProjectsRibbon.Label
    End Sub

    Public Sub SearchRequestsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        _selectedSearchEntity = SearchEntity.Requests
        _searchTypeRibbon.Label = _searchRequestsRibbon.Label
    End Sub

    Public Sub SearchAssetsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        _selectedSearchEntity = SearchEntity.Assets
        _searchTypeRibbon.Label = _searchAssetsRibbon.Label
    End Sub

    Public Sub SearchInvoicesRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        _selectedSearchEntity = SearchEntity.Invoices
        _searchTypeRibbon.Label = _searchInvoicesRibbon.Label
    End Sub

    Public Sub SearchOpportunitiesRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        _selectedSearchEntity = SearchEntity.Opportunities
        _searchTypeRibbon.Label = _searchOpportunitiesRibbon.Label
    End Sub

    Public Sub SearchQuotationsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        _selectedSearchEntity = SearchEntity.Quotations
        _searchTypeRibbon.Label = _searchQuotationsRibbon.Label
    End Sub


    ''' <summary>
    ''' A search runs on every text change, not only when Go is clicked. For example, typing "abc"
    ''' calls GetSynergySearchTextRibbon three times, once each with "a", "ab" and "abc".
    ''' </summary>
    Public Sub SearchBoxRibbonTextChanged(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)

        GetSynergySearchTextRibbon(_searchBoxRibbon.Text)

    End Sub

    ''' <summary>
    ''' Go repeats the search with the current box text, so it also works when the text has not
    ''' changed since the last search.
    ''' </summary>
    Public Sub SearchGoRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        GetSynergySearchTextRibbon(_searchBoxRibbon.Text)
    End Sub


#End Region

#End Region

#Region "Go to"
    ''' <summary>
    ''' The Go to handlers each open one fixed page. The Mode=4 query on the history and recent
    ''' pages selects a view on the server side.
    ''' </summary>
    Private Sub HomepageButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Home.aspx", "")
    End Sub

    Private Sub NewsButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/DocNews.aspx", "")
    End Sub

    Private Sub ExplorerButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/DocExplorer.aspx", "")
    End Sub

    Private Sub CreateButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/MenuNew.aspx", "")
    End Sub

    Private Sub FavouritesButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/SysFavorites.aspx", "")
    End Sub

    Private Sub HistoryButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/SysReadRecent.aspx?Mode=4", "")
    End Sub

    '12215 - FR: PCEN: Emails preferences: Synergy access process
    Public Sub PreferencesButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        ' The _isLaunched flag is set before the preferences dialog is launched, so a second click
        ' arriving during the launch sees True and does nothing. The flag is never cleared in this
        ' file.
        If Not _isLaunched Then
            _isLaunched = True
            ' The call passes the helper type, the Outlook application kind and the add-in's
            ' preference tab. That tab is the one the dialog opens on.
            Controller.LaunchPreference(GetType(OutlookUIHelper), OfficeModel.GenericModel.OfficeApplication.MSOutlook, PreferenceTab.OfficeAddIn)
            ' The delayed timer is started only after LaunchPreference returns.
            DelayedActionTimer.Enabled = True
        End If
    End Sub

    Private Sub CalendarButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/WflCalendar.aspx", "")
    End Sub

    Private Sub PlanningButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/HRMPersonalPlanning.aspx?View=Year&PlanType=1", "")
    End Sub

    Private Sub WorkflowButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/WflRequests.aspx", "")
    End Sub

    Private Sub MeButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/HRMResourceCard.aspx", "")
    End Sub

    Private Sub RecentButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/DocList.aspx?Mode=4", "")
    End Sub

    Private Sub CatalogButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/LogCatalogue.aspx", "")
    End Sub

    Private Sub ForumButtonClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/DocForumMain.aspx?ForumAction=1", "")
    End Sub
#End Region

#Region "Reports"

    ''' <summary>
    ''' Each report handler opens Menu.aspx with a Layout for the module and LayoutPanel=Report.
    ''' Only the System layout adds Source=1.
    ''' </summary>
    Private Sub ReportDocumentsClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=Documents&LayoutPanel=Report", "")
    End Sub

    Private Sub ReportHRMClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=HRM&LayoutPanel=Report", "")
    End Sub

    Private Sub ReportFinancialClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=Financial&LayoutPanel=Report", "")
    End Sub

    Private Sub ReportLogisticsClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=Logistics&LayoutPanel=Report", "")
    End Sub

    Private Sub ReportCustomersClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=CRM&LayoutPanel=Report", "")
    End Sub

    Private Sub ReportWorkflowClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=Workflow&LayoutPanel=Report", "")
    End Sub

    Private Sub ReportProjectClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=Project&LayoutPanel=Report", "")
    End Sub

    Private Sub ReportAssetsClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=Assets&LayoutPanel=Report", "")
    End Sub

    Private Sub ReportCashflowClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=CashFlow&LayoutPanel=Report", "")
    End Sub

    Private Sub ReportSystemClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=System&LayoutPanel=Report&Source=1", "")
    End Sub

    Private Sub ReportSuppliersClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=SCM&LayoutPanel=Report", "")
    End Sub

    Private Sub ReportMarketingClick(ctrl As CommandBarButton, ByRef cancel As Boolean)
        NavigateUrl("/Menu.aspx?Layout=Marketing&LayoutPanel=Report", "")
    End Sub

#Region "Report Ribbons"

    ''' <summary>
    ''' The ribbon report handlers use the same URLs as the command bar versions above, but route
    ''' them through NavigateUrlCustomFolder.
    ''' </summary>
    Public Sub ReportDocumentsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=Documents&LayoutPanel=Report", "")
    End Sub

    Public Sub ReportHRMRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=HRM&LayoutPanel=Report", "")
    End Sub

    Public Sub ReportFinancialRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=Financial&LayoutPanel=Report", "")
    End Sub

    Public Sub ReportLogisticsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=Logistics&LayoutPanel=Report", "")
    End Sub

    Public Sub ReportCustomersRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=CRM&LayoutPanel=Report", "")
    End Sub

    Public Sub ReportWorkflowRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=Workflow&LayoutPanel=Report", "")
    End Sub

    Public Sub ReportProjectRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=Project&LayoutPanel=Report", "")
    End Sub

    Public Sub ReportAssetsRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=Assets&LayoutPanel=Report", "")
    End Sub

    Public Sub ReportCashflowRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=CashFlow&LayoutPanel=Report", "")
    End Sub

    Public Sub ReportSystemRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=System&LayoutPanel=Report&Source=1", "")
    End Sub

    ''' <summary>
    ''' ThreadComplete is raised only at the end of RunThread, after DoLogIn returns.
    ''' </summary>
    Private Event ThreadComplete()

    Public Sub ReportSuppliersRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=SCM&LayoutPanel=Report", "")
    End Sub

    Public Sub ReportMarketingRibbonClick(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        NavigateUrlCustomFolder("/Menu.aspx?Layout=Marketing&LayoutPanel=Report", "")
    End Sub

    ''' <summary>
    ''' Both login controls are disabled before the silent login starts, so the user cannot start a
    ''' second login while this one is running. If DoLogIn throws, ThreadComplete is not raised and
    ''' the buttons stay disabled.
    ''' </summary>
    Private Sub RunThread()
        ' Disable Login buttons while automatic login takes place.
        _LoginButton.Enabled = False
        _loginMenuButton.Enabled = False

        ' Log in
        OfficeCore.DoLogIn(LoginMode.LoginInSilent)

        ' The event is raised on whichever thread runs RunThread. Any handler that touches UI
        ' controls inherits that thread.
        RaiseEvent ThreadComplete()

    End Sub

    ''' <summary>
    ''' Reverses the disabling done in RunThread. _loginReady is set only after both buttons are
    ''' enabled again.
    ''' </summary>
    Private Sub AfterDoLogin()
        ' Enable Login buttons again
        _LoginButton.Enabled = True
        _loginMenuButton.Enabled = True

        _loginReady = True

    End Sub

#End Region

#End Region

#End Region

#Region "Rendering"

    ''' <summary>Adds a toplevel Calvetro menu bar.</summary>
    Private Sub AddMenubar()
        Dim commandBarControl As CommandBarControl
        ' The menu is added to the menu bar of the currently active explorer window, so an
        ' explorer must be open when this runs.
        Dim commandBar As CommandBar = Application.ActiveExplorer().CommandBars.ActiveMenuBar

        ' Add a toplevel menu
        commandBarControl = commandBar.Controls.Add(MsoControlType.msoControlPopup, missing, missing, missing, True)
        With commandBarControl
            .Caption = "Synergy"
            ' The Tag gives the popup a fixed identifier that can be used to find it later.
            .Tag = "GALNENIXPopupMenu"
            .BeginGroup = False
            .Visible = True

            ' save toplevel menu so we do not have to search for it all the time
            If _GALNENIXPopupMenu Is Nothing Then
                ' Only the first popup created is cached. If AddMenubar runs again, another popup
                ' is added to the bar, but _GALNENIXPopupMenu keeps pointing at the first one.
                _GALNENIXPopupMenu = commandBarControl
            End If
        End With
    End Sub

    Private Sub RenderAllMenuButtons()
        ' A single Try covers every render call. If one call throws, the calls after it are
        ' skipped and the exception is swallowed, so later sub-menus may be missing.
        Try
            'Calvetro GALNENIX Suboptions
            RenderSaveMenuButtons()

            'My Menu
            RenderMyWorkMenuButtons()

            'Create Menu
            RenderCreateMenuButtons()


            'Report Menu
            RenderReportMenuButtons()

            'Download Contacts
            RenderDownloadContactsMenuButtons()

            'Preferences Menu
            RenderPreferencesMenuButtons()

            'Update Settings Menu
            RenderUpdateSettingsButtons()

            'Help Menu
            RenderHelpMenuButtons()

        Catch ex As Exception
            ' Do not throw an error.
        End Try
    End Sub

    ''' <summary>
    ''' The save items always receive True here, whatever the visible argument is. Only My Work,
    ''' Create and Report receive visible and reset. Download Contacts and Preferences are rendered
    ''' again rather than toggled, and Update Settings and Help are left alone.
    ''' </summary>
    Overloads Friend Sub CheckMenuButtonVisibility(Optional ByVal visible As Boolean = True, Optional ByVal reset As Boolean = False)
        ' Calvetro GALNENIX Suboptions
        SetSaveMenuButtonsVisibility(True)

        'My Menu
        SetMyWorkMenuButtonsVisibility(visible, reset)

        'Create Menu
        SetCreateMenuButtonsVisibility(visible, reset)

        'Report Menu
        SetReportMenuButtonsVisibility(visible, reset)

        'Download Contacts
        RenderDownloadContactsMenuButtons()

        'Preferences Menu
        RenderPreferencesMenuButtons()

    End Sub

#End Region

    Private Sub SetSaveMenuButtonsVisibility(Optional ByVal visible As Boolean = True)
        Try
            ' When the explorer is not on a folder this returns at once, so the buttons keep their
            ' state and the lazy render at the end of the method does not run.
            If OutlookUIHelper.IsNavigateToFolder() = False Then Return

            ' Outlook collections are 1-based, so selection(1) is the first selected item. Any
            ' error, including one from reading selection(1), jumps to the Catch and skips the
            ' rest of the method, including the final render.
            Dim selection As Microsoft.Office.Interop.Outlook.Selection = Application.ActiveExplorer().Selection


            ' Only the first selected item is tested for support. The remaining items are never
            ' checked, even when several are selected.
            If OutlookUIHelper.IsSupportedItem(selection(1)) Then

                'Hide the save menu items if the user has Preview only.
                Dim showSaveItems As Boolean = CBool(IIf(visible, OutlookUIHelper.HasPermissionOnFolder(), False))

                If _quickSaveMenuButton IsNot Nothing Then
                    _quickSaveMenuButton.Visible = showSaveItems

                    If _quickSaveMenuButton.Visible Then
                        ' Quick save is enabled only when exactly one item is selected, it is a
                        ' mail item and it is not already saved to the server. For example, two
                        ' selected mails show the button disabled, and a single mail that was
                        ' already saved also shows it disabled.
                        If selection.Count = 1 Then
                            If OutlookUIHelper.IsMailItem(selection(1)) Then
                                ' Do not allow another quick save if the email has already been saved.
                                If _quickSaveMenuButton.Visible Then
                                    _quickSaveMenuButton.Enabled = Not OutlookUIHelper.IsSavedToServer(selection(1))
                                End If
                            Else
                                _quickSaveMenuButton.Enabled = False
                            End If
                        Else
                            _quickSaveMenuButton.Enabled = False
                        End If

                    End If
                End If

                If _saveAsMenuButton IsNot Nothing Then
                    _saveAsMenuButton.Visible = showSaveItems

                    ' Save As uses the same single-selection and not-yet-saved rules as quick
                    ' save, but does not require a mail item. Any single supported item that has
                    ' not been saved enables it.
                    If _saveAsMenuButton.Visible Then
                        If selection.Count = 1 Then
                            ' Do not allow another save if the email has already been saved.
                            If _saveAsMenuButton.Visible Then
                                _saveAsMenuButton.Enabled = Not OutlookUIHelper.IsSavedToServer(selection(1))
                            End If

                        Else
                            _saveAsMenuButton.Enabled = False
                        End If
                    End If

                End If

            End If

            ' The save buttons are created lazily. If either button is still Nothing when visible
            ' is True, both are rendered through RenderSaveMenuButtons. The new buttons keep their
            ' default state until the next visibility update.
            If visible = True Then
                If _quickSaveMenuButton Is Nothing OrElse _saveAsMenuButton Is Nothing Then
                    RenderSaveMenuButtons()
                End If
            End If

        Catch ex As Exception
            ' Do not throw an error.
        End Try
    End Sub


End Class
