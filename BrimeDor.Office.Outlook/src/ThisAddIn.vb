' Connects the add-in to Outlook and builds its user interface. Initialize binds the Application
' and creates the task pane collection. Startup then loads the settings once, wraps every explorer
' and inspector in a dictionary keyed by Guid, and signs in. When Outlook's major version is below
' 14, the Startup handler builds command bar menus and a tool bar. Otherwise the ribbon objects
' fill the Friend ribbon fields. Comma or semicolon separated preference codes decide which
' controls show, and RefreshMenuAndToolBar applies them again after each sign-in. All navigation
' goes through NavigateUrlCustomFolder, which points a mail folder's web view at a portal page.
Imports System.ComponentModel
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.GenericModel
Imports BrimeDor.Office.Personalization
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Tools.Ribbon

''' <summary>
''' The start of the Outlook add-in: the host's life cycle, the application and its windows, the
''' task pane and the ribbons. The other CalvetroAddIn pieces render and handle
''' the controls.
''' </summary>
Partial Public NotInheritable Class CalvetroAddIn

    ''' <summary>How the tool bar and ribbon controls are drawn: as set, again, or back to their defaults.</summary>
    Friend Enum RenderMode
        ''' <summary>
        ''' RefreshMenuAndToolBar passes Reset and then ReRender to SetSaveViewVisibility, so the
        ''' save and view controls are cleared before they are drawn again.
        ''' </summary>
        Normal
        ReRender
        Reset
    End Enum

    ''' <summary>The search and create codes of the menu preferences (MenuSearchLinks_*).</summary>
    Friend Enum SearchLinks
        ''' <summary>
        ''' Starts at 1, so each member equals its code in the preference string. Resource is 1 and
        ''' Quotation is 10, which matches the list "1,...,10" that MenuPreference returns when
        ''' chosenOnly is False.
        ''' </summary>
        Resource = 1
        Account
        Request
        Item
        Project
        Document
        Assets
        Invoices
        Opportunities
        Quotation
    End Enum

    ''' <summary>The report codes of the MenuModules preference.</summary>
    Friend Enum MenuModules
        ''' <summary>
        ''' Runs from 1 to 12, the same codes as the full list in GetMenuModulesPreference.
        ''' </summary>
        Documents = 1
        HRM
        Financial
        Logistics
        Customers
        Workflow
        Project
        Assets
        Cashflow
        System
        Suppliers
        Marketing
    End Enum

    ''' <summary>The codes of the search preference, as the search buttons of the tool bar stand.</summary>
    Friend Enum GALNENIXSearchSelection
        ''' <summary>
        ''' Numbered 1 to 10 in the same order as the pages array of GetSynergySearchTextRibbon and
        ''' the drop-down array of GetSearchEntityRibbonDDI: resource, account, request, item,
        ''' project, document, asset, invoice, opportunity, quotation.
        ''' </summary>
        outlook_resource = 1
        outlook_account
        outlook_request
        outlook_item
        outlook_project
        outlook_document
        outlook_asset
        outlook_invoice
        outlook_opportunity
        outlook_quotation
    End Enum

    ''' <summary>The codes of the tool bar preference; 9 (last visited) has no button.</summary>
    Friend Enum GALNENIXToolBarSelection
        ''' <summary>
        ''' Codes 1 to 8 count up from here. Workflow jumps to 10, so this enum matches the full
        ''' list "1,2,3,4,5,6,7,8,10,11,12,13,14,15" of GetPreference and
        ''' GetToolBarButtonsPreference, which also skips 9.
        ''' </summary>
        outlook_homepage = 1
        outlook_preferences
        outlook_explorer
        outlook_calendar
        outlook_planning
        outlook_newupdated
        outlook_create
        outlook_favorites
        outlook_workflow = 10
        outlook_me
        outlook_history
        outlook_recent
        outlook_catalog
        outlook_forum
    End Enum

    ''' <summary>
    ''' Created in Initialize through the factory and disposed in OnShutdown.
    ''' CalvetroTaskPaneManager adds its pane to this collection.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Global.Microsoft.Office.Tools.CustomTaskPaneCollection
    Friend WithEvents Application As Global.Microsoft.Office.Interop.Outlook.Application

    ''' <summary>
    ''' Passed for the optional COM arguments of CommandBarControls.Add and CommandBars.Add, which
    ''' take Type.Missing to mean their defaults.
    ''' </summary>
    Private missing As Object = Type.Missing
    ''' <summary>
    ''' One-shot timer of 3000 ms. Once enabled, its Tick handler switches it off and clears
    ''' _isLaunched. Shutdown also switches it off.
    ''' </summary>
    Private WithEvents DelayedActionTimer As New System.Windows.Forms.Timer With {.Interval = 3000}
    ''' <summary>
    ''' Every live explorer and inspector wrapper, keyed by the wrapper's Id. An entry is added by
    ''' AddWrapper and removed when the wrapper raises Closed.
    ''' </summary>
    Private ReadOnly _wrappers As New Dictionary(Of Guid, WrapperClass)
    ''' <summary>
    ''' Both fields are created lazily by their properties on first use and then kept for the life
    ''' of the add-in.
    ''' </summary>
    Private _calvetroTaskPaneManager As CalvetroTaskPaneManager
    Private _outlookWrapper As OutlookWrapper

    ''' <summary>
    ''' Used as a zero-based index into the arrays of GetSynergySearchTextRibbon and
    ''' GetSearchEntityRibbonDDI, so its numeric value must lie from 0 to 9.
    ''' </summary>
    Friend _selectedSearchEntity As SearchEntity
    ''' <summary>
    ''' Makes Startup load the roaming settings and the settings file only once.
    ''' </summary>
    Friend _isSettingsLoaded As Boolean
    ''' <summary>
    ''' Holds the relative page (such as "/DocList.aspx?Source=MyDocuments") that
    ''' NavigateUrlCustomFolder last opened, without the site address.
    ''' </summary>
    Friend _lastVisitedMenu As String
    Friend _modulesPreference As String()
    Private _searchLinksPreference As String()
    ''' <summary>
    ''' Cleared by DelayedActionTimer_Tick three seconds after the timer is enabled.
    ''' </summary>
    Private _isLaunched As Boolean
    Private _loginReady As Boolean

#Region "Command bars (Outlook before 2010)"
    ''' <summary>
    ''' Each popup and button stays Nothing until AddPopup or AddButton creates it. Every visibility
    ''' method checks for Nothing, so it is safe to call before rendering.
    ''' </summary>
    Private _GALNENIXPopupMenu, _myWorkMenuPopupMenu, _createMenuPopupMenu, _reportsMenuPopupMenu, _preferencesPopupMenu, _quickSavePopupMenu, _searchEntityPopupMenu As CommandBarPopup
    ''' <summary>
    ''' An edit control, created once by RenderSearchButtons. GetSynergySearchText reads its text.
    ''' </summary>
    Private _searchTextBox As CommandBarComboBox
    Private _loginMenuButton, _quickSaveMenuButton, _saveAsMenuButton, _downloadContactsMenuButton, _preferencesMenuButton, _preferencesSaveOptionsButton,
        _updateSettingsMenuButton, _helpMenuButton, _folderSettingOverview, _synergyWebAddressMenuButton As CommandBarButton
    Private _myHomepageMenuButton, _myPreferencesMenuButton, _myExplorerMenuButton, _myCalendarMenuButton, _myPlanningMenuButton, _myNewsMenuButton,
        _myCreateMenuButton, _myFavouritesMenuButton, _myWorkflowMenuButton, _myMeMenuButton, _myHistoryMenuButton, _myRecentMenuButton, _myCatalogMenuButton,
        _myForumMenuButton, _myResourcesMenuButton, _myAccountsMenuButton, _myRequestsMenuButton, _myItemsMenuButton, _myProjectsMenuButton,
        _myDocumentsMenuButton, _myAssetsMenuButton, _myInvoicesMenuButton, _myOpportunitiesMenuButton, _myQuotationsMenuButton As CommandBarButton
    Private _createResourceMenuButton, _createAccountsMenuButton, _createRequestMenuButton, _createItemMenuButton, _createProjectMenuButton,
        _createDocumentMenuButton, _createAssetsMenuButton, _createInvoicesMenuButton, _createOpportunitiesMenuButton, _createQuotationsMenuButton As CommandBarButton
    Private _reportDocumentsMenuButton, _reportHRMMenuButton, _reportFinancialMenuButton, _reportLogisticsMenuButton, _reportCustomersMenuButton,
        _reportWorkflowMenuButton, _reportProjectMenuButton, _reportAssetsMenuButton, _reportCashflowMenuButton, _reportSystemMenuButton,
        _reportSuppliersMenuButton, _reportMarketingMenuButton As CommandBarButton
    Private _LoginButton, _homepageButton, _preferencesButton, _explorerButton, _calendarButton, _planningButton, _newsButton, _createButton,
        _favouritesButton, _workflowButton, _meButton, _historyButton, _recentButton, _catalogButton, _forumButton As CommandBarButton
    Private _quickSaveDefaultButton, _quickSaveButton, _saveAsButton, _viewButton As CommandBarButton
    Private _searchEntityButton, _searchResourceButton, _searchAccountsButton, _searchRequestButton, _searchItemButton, _searchProjectButton,
        _searchDocumentButton, _searchAssetsButton, _searchInvoicesButton, _searchOpportunitiesButton, _searchQuotationsButton As CommandBarButton
#End Region

#Region "Designer ribbon controls (stored by CalvetroRibbon when it is loaded)"
    ''' <summary>
    ''' Each field stays Nothing until the ribbon stores its control. RefreshMenuAndToolBar
    ''' therefore checks each group before it refreshes that part.
    ''' </summary>
    Friend _galnenixHomeSaveRibbon, _galnenixSynSaveRibbon, _galnenixHomeQuickSavePopRibbon, _galnenixSynQuickSavePopRibbon,
        _galnenixHomeSaveAsPopRibbon, _galnenixSynSaveAsPopRibbon, _galnenixHomeViewRibbon, _galnenixSynViewRibbon As RibbonButton
    Friend _galnenixHomeRibbonGroup, _galnenixSaveandViewRibbonGroup, _navRibbonGroup, _menuRibbonGroup, _searchRibbonGroup As RibbonGroup
    Friend _navBackRibbon, _navForwardRibbon, _menuHomeRibbon, _menuWorkflowRibbon, _searchGoRibbon As RibbonButton
    Friend _menuMyworkRibbon, _menuCreateRibbon, _reportRibbon, _searchTypeRibbon As RibbonGallery
    Friend _searchBoxRibbon As RibbonEditBox
    Friend _searchResourceRibbon, _searchAccountsRibbon, _searchItemsRibbon, _searchDocumentsRibbon, _searchProjectsRibbon, _searchRequestsRibbon,
        _searchAssetsRibbon, _searchInvoicesRibbon, _searchOpportunitiesRibbon, _searchQuotationsRibbon As RibbonButton
    ''' <summary>
    ''' The search type drop-down items. GetSearchEntityRibbonDDI picks one by the numeric value of
    ''' a SearchEntity.
    ''' </summary>
    Friend _searchResourceRibbonDDI, _searchAccountsRibbonDDI, _searchItemsRibbonDDI, _searchDocumentsRibbonDDI, _searchProjectsRibbonDDI,
        _searchRequestsRibbonDDI, _searchAssetsRibbonDDI, _searchInvoicesRibbonDDI, _searchOpportunitiesRibbonDDI, _searchQuotationsRibbonDDI As RibbonDropDownItem
#End Region

#Region "Life cycle"
    <DebuggerNonUserCode(), EditorBrowsable(EditorBrowsableState.Never)>
    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Outlook.Factory, ByVal serviceProvider As Global.System.IServiceProvider)
        ' The host item names passed here are the ones GetHostItem and the task pane collection
        ' use later.
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        ' Set before Initialize runs, because Initialize creates the task pane collection through
        ' Globals.Factory.
        Globals.Factory = factory
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Because Application is WithEvents, this assignment attaches its Handles methods.
        Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.Outlook.Application)(GetType(Global.Microsoft.Office.Interop.Outlook.Application), "Application")
        ' Published globally so the ribbon and other code can reach this instance.
        Globals.CalvetroAddin = Me
        ' Created with no host items of its own and owned by the add-in. OnShutdown disposes it.
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
    End Sub

    Protected Overrides Sub OnShutdown()
        ' The panes are disposed before the base shutdown runs, while the host still exists.
        CType(Me.CustomTaskPanes, Global.System.IDisposable).Dispose()
        MyBase.OnShutdown()
    End Sub

    Protected Overrides Function CreateRibbonExtensibilityObject() As IRibbonExtensibility
        ' Outlook asks for this object to get the ribbon XML and callbacks.
        ' EnableDisableSaveViewRibbons calls into the same class.
        Return New SynergyRibbon()
    End Function

    ''' <summary>
    ''' Loads the settings, wraps the open windows, builds the menus and tool bar of an Outlook
    ''' before 2010 and signs in with the cached credentials.
    ''' </summary>
    Private Sub CalvetroAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        ' Creates an application context only when none exists yet, so a second Startup keeps the
        ' current one.
        If Client.ApplicationContext.Current Is Nothing Then Client.ApplicationRuntime.CreateCurrentContext(Of Client.OfficeApplicationContext)()
        ' Settings are read from the file once, after the roaming copy has been brought local. The
        ' flag stops a reload from overwriting settings that are already in memory.
        If Not _isSettingsLoaded Then
            OfficeCore.UpdateRoamingLocal()
            OfficeCore.Setting.Load(GetUserSettingsFrom.File, True)
            _isSettingsLoaded = True
        End If
        OfficeCore.LaunchConfigWizard(True)

        FolderManager.Initialize()
        ' Windows that are already open raise no NewExplorer event, so the handler is called for
        ' each of them by hand. It is then attached for windows opened later. Inspectors are only
        ' wrapped as NewInspector reports them.
        For Each explorer As Explorer In Application.Explorers
            Explorers_NewExplorer(explorer)
        Next
        AddHandler Application.Explorers.NewExplorer, AddressOf Explorers_NewExplorer
        AddHandler Application.Inspectors.NewInspector, AddressOf Inspectors_NewInspector

        ' After each sign-in the controls are refreshed. Preferences depend on the signed-in
        ' user's licence type, so they can change with the user.
        AddHandler OfficeCore.SignedIn, AddressOf RefreshMenuAndToolBar
        Dim login As New RunLogin()
        ' Below major version 14 there is no designer ribbon. The menus and tool bar are created
        ' first, then their visibility is set from the preferences, and only then does the sign-in
        ' start.
        If OfficeCore.GetOfficeApplicationMajorVersion(Application.Version) < 14 Then
            AddMenubar()
            RenderAllMenuButtons()
            RenderToolBarButtons()
            RefreshMenuAndToolBar()
            login.StartDelegate = AddressOf RunThread
        Else
            ' From version 14 on, the sign-in is silent and the ribbon reads its own state.
            login.StartDelegate = Sub() OfficeCore.DoLogIn(LoginMode.LoginInSilent)
        End If
        ' Under Mono, WinForms (the sign-in form that the silent sign-in makes) runs on one thread
        ' only, so the sign-in runs here rather than on a thread of its own.
        login.StartLogin()
    End Sub

    Private Sub CalvetroAddIn_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
        ' Stops the timer so that no Tick reaches the add-in after shutdown.
        DelayedActionTimer.Enabled = False
        ' Setting a WithEvents field to Nothing detaches its Handles methods.
        Application = Nothing
    End Sub

    Private Sub CalvetroAddIn_ThreadComplete() Handles Me.ThreadComplete
        ' Raised when the sign-in work finishes, so AfterDoLogin can run its follow-up steps.
        AfterDoLogin()
    End Sub

    ''' <summary>Lets the preferences be launched again once the launch is over.</summary>
    Private Sub DelayedActionTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles DelayedActionTimer.Tick
        ' Turns itself off, so each enabling gives exactly one tick.
        DelayedActionTimer.Enabled = False
        _isLaunched = False
    End Sub

    Partial Private Class RunLogin
        ''' <summary>
        ''' The action that StartLogin runs. Startup sets it to RunThread for command bars, or to a
        ''' silent DoLogIn for the ribbon.
        ''' </summary>
        Public StartDelegate As Action
    End Class
#End Region

#Region "Windows"
    ''' <summary>Wraps the explorer; its mail folders get the Saved column, the one shown first and each one switched to.</summary>
    Private Sub Explorers_NewExplorer(ByVal explorer As Explorer)
        ' The explorer is wrapped first so that FolderSwitched can be handled below.
        Dim wrapper As New ExplorerWrapper(explorer)
        AddWrapper(wrapper)
        ' The column name is the CustomPropertyName of the first attribute on the SavedToSynergy
        ' property. The cast and the index fail if that attribute is missing.
        Dim savedColumn As String = DirectCast(CustomPropertiesHelper.ReadCustomPropertyAttributes(DocumentCustomProperties.SavedToSynergy)(0), CustomPropertyAttribute).CustomPropertyName
        AddColumnToExplorerFolder(savedColumn, DirectCast(explorer.CurrentFolder, Folder))
        ' The lambda captures explorer and savedColumn. It ignores the id and adds the column to
        ' whichever folder has just become current.
        AddHandler wrapper.FolderSwitched, Sub(id) AddColumnToExplorerFolder(savedColumn, DirectCast(explorer.CurrentFolder, Folder))
    End Sub

    Private Sub Inspectors_NewInspector(ByVal inspector As Inspector)
        AddWrapper(New InspectorWrapper(inspector))
    End Sub

    Private Sub AddWrapper(ByVal wrapper As WrapperClass)
        ' Uses the indexer rather than Add, so a wrapper with an Id that already exists replaces
        ' the old one instead of throwing.
        _wrappers(wrapper.Id) = wrapper
        ' Removing the entry on Closed stops the dictionary from holding wrappers of windows that
        ' are gone.
        AddHandler wrapper.Closed, Sub(id) _wrappers.Remove(id)
        ' Only inspector windows update the ribbon button rules when activated. Explorer
        ' activation does nothing here.
        AddHandler wrapper.Activated, Sub(id) If TypeOf _wrappers(id) Is InspectorWrapper Then OutlookUIHelper.EnabledRibbonButtonRules(DirectCast(_wrappers(id), InspectorWrapper).Inspector)
    End Sub

    Friend Function FindWrappedInspector(ByVal inspector As Inspector) As InspectorWrapper
        ' Matches by COM object identity with Is. It returns Nothing when the inspector was never
        ' wrapped or has already closed.
        Return _wrappers.Values.OfType(Of InspectorWrapper)().FirstOrDefault(Function(w) w.Inspector Is inspector)
    End Function

    Friend Function FindWrappedExplorer(ByVal explorer As Explorer) As WrapperClass
        ' Returns Nothing when no wrapper holds this exact explorer object.
        Return _wrappers.Values.OfType(Of ExplorerWrapper)().FirstOrDefault(Function(w) w.Explorer Is explorer)
    End Function

    Friend ReadOnly Property Controller() As GenericController
        Get
            ' Not cached: each read asks GenericController for its current instance, and the same
            ' holds for DocumentController below.
            Return GenericController.Current()
        End Get
    End Property

    Friend ReadOnly Property DocumentController() As DocumentController
        Get
            Return OfficeModel.DocumentModel.DocumentController.Current()
        End Get
    End Property

    Friend ReadOnly Property OutlookWrapper() As OutlookWrapper
        Get
            ' Created on first use around the current Application, then reused.
            If _outlookWrapper Is Nothing Then _outlookWrapper = New OutlookWrapper(Application)
            Return _outlookWrapper
        End Get
    End Property

    ''' <summary>The task pane of the main window, hidden until a plug-in is shown in it.</summary>
    Friend ReadOnly Property CalvetroTaskPaneManager() As CalvetroTaskPaneManager
        Get
            If _calvetroTaskPaneManager Is Nothing Then
                ' Built on first access with the default web site and no extra argument. It starts
                ' hidden, so the pane stays out of view until something sets Visible.
                _calvetroTaskPaneManager = New CalvetroTaskPaneManager(OfficeCore.Setting.DefaultWebSite(False), OutlookWrapper, CustomTaskPanes, Nothing)
                _calvetroTaskPaneManager.Visible = False
            End If
            Return _calvetroTaskPaneManager
        End Get
    End Property
#End Region

#Region "Navigation"
    ''' <summary>Shows the portal page in the web view of the Synergy folder (or the named folder) and opens it in the main window.</summary>
    Friend Sub NavigateUrlCustomFolder(ByVal url As String, ByVal folderName As String)
        ' An empty or Nothing folderName falls back to the default folder name, so ribbon searches
        ' and command bar pages share one folder.
        Dim name As String = If(String.IsNullOrEmpty(folderName), "Synergy", folderName)
        ' The parent of the Inbox is the root of the default store. The page folder is looked for
        ' among its direct subfolders.
        Dim root As MAPIFolder = DirectCast(Application.Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox).Parent, MAPIFolder)
        Dim folder As MAPIFolder = root.Folders.Cast(Of MAPIFolder)().FirstOrDefault(Function(f) f.Name = name)
        ' Created only when missing, so repeated navigation reuses the same folder.
        If folder Is Nothing Then folder = root.Folders.Add(name)
        ' The address is the default web site, then "docs", then the relative page. For example,
        ' "/CRMAccounts.aspx" becomes the site followed by "docs/CRMAccounts.aspx".
        folder.WebViewURL = OfficeCore.Setting.DefaultWebSite(True) & "docs" & url
        folder.WebViewOn = True
        ' The folder is made current after WebViewOn is set, so the main window opens it showing
        ' the page.
        Application.ActiveExplorer().CurrentFolder = folder
        _lastVisitedMenu = url
    End Sub

    ''' <summary>The command bars' navigation, to the same folder web view.</summary>
    Private Sub NavigateUrl(ByVal url As String, ByVal folderName As String)
        NavigateUrlCustomFolder(url, folderName)
    End Sub

    ''' <summary>The main window's previous page or folder, as the ribbon's Back.</summary>
    Friend Sub BackButtonClick()
        ' Runs Outlook's built-in NavBack command on the active explorer, the same as its own
        ' Back. Forward below does the same with NavForward.
        Application.ActiveExplorer().CommandBars.ExecuteMso("NavBack")
    End Sub

    Friend Sub ForwardButtonClick()
        Application.ActiveExplorer().CommandBars.ExecuteMso("NavForward")
    End Sub

    ''' <summary>Searches the portal's list of the selected kind for the text.</summary>
    Friend Sub GetSynergySearchTextRibbon(ByVal text As String)
        ' The order follows SearchLinks and GALNENIXSearchSelection. Index 0 is resources and
        ' index 9 is quotations.
        Dim pages As String() = {"/HRMResources.aspx", "/CRMAccounts.aspx", "/WflRequests.aspx", "/LogCatalogue.aspx", "/ProMyProjects.aspx",
                                 "/DocList.aspx", "/AssAssets.aspx", "/LogTransactions.aspx", "/CRMOpportunities.aspx", "/CRMQuotations.aspx"}
        ' The text is trimmed and URL-encoded before it is appended. With entity value 3 and text
        ' " bolts ", the page is "/LogCatalogue.aspx?SearchText=bolts". The empty folder name
        ' sends it to the default folder.
        NavigateUrlCustomFolder(pages(_selectedSearchEntity) & "?SearchText=" & Client.UrlCreator.URLEncode(Trim(text)), "")
    End Sub

    Private Sub GetSynergySearchText(ByVal textBox As CommandBarComboBox)
        ' The command bar search shares the ribbon's search, taking the text from the tool bar
        ' box.
        GetSynergySearchTextRibbon(textBox.Text)
    End Sub

    Private Function GetSearchEntityRibbonDDI(ByVal entity As SearchEntity) As RibbonDropDownItem
        ' A new array is built on each call, in the same order as the pages array, and indexed by
        ' the entity's numeric value.
        Return {_searchResourceRibbonDDI, _searchAccountsRibbonDDI, _searchRequestsRibbonDDI, _searchItemsRibbonDDI, _searchProjectsRibbonDDI,
                _searchDocumentsRibbonDDI, _searchAssetsRibbonDDI, _searchInvoicesRibbonDDI, _searchOpportunitiesRibbonDDI, _searchQuotationsRibbonDDI}(entity)
    End Function

    ''' <summary>Clears the search type gallery's entries before the preference fills them again.</summary>
    Private Sub ResetSearchRibbons(ByVal searchPreference As String())
        ' Adds one blank drop-down item for each preference code. For "1;3;5" the gallery gets 3
        ' items. For an empty array UBound is -1 and no item is added.
        _searchTypeRibbon.Items.Clear()
        For i As Integer = 0 To UBound(searchPreference)
            _searchTypeRibbon.Items.Add(Globals.Factory.GetRibbonFactory().CreateRibbonDropDownItem())
        Next
    End Sub
#End Region

#Region "Preferences"
    ''' <summary>
    ''' The codes of a menu preference: the user's choice (chosenOnly) or every code of the list, for
    ''' showing or hiding them all. An employee self-service licence reads its own preference.
    ''' </summary>
    Private Function MenuPreference(ByVal name As String, ByVal essName As String, ByVal chosenOnly As Boolean, ByVal allCodes As String) As String()
        ' The full lists are split on commas only and contain no spaces, so no trimming is needed.
        If Not chosenOnly Then Return allCodes.Split(","c)
        ' Employee self-service users read the ESS setting name. All other licence types read the
        ' normal one.
        Dim ess As Boolean = OfficeCore.Resource.UserLicenseType = UserLicenseType.EmployeeSelfService
        ' Splits on commas and semicolons, drops empty entries, then trims each code. "1, 3;;5"
        ' gives {"1","3","5"}. An entry made only of spaces is not dropped and becomes "" after
        ' trimming.
        Return OfficeCore.Setting.MenuPreference(If(ess, essName, name)).Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(code) code.Trim()).ToArray()
    End Function

    ''' <summary>The buttons of My work (homepage to forum).</summary>
    Friend Function GetPreference(ByVal chosenOnly As Boolean) As String()
        ' Code 9 is left out because no tool bar or My work button has that code.
        Return MenuPreference(Constants.SETTING_GALNENIX_LEFT_MENU_MYWORK_UPPER, Constants.SETTING_GALNENIX_LEFT_MENU_ESS_MYWORK_UPPER, chosenOnly, "1,2,3,4,5,6,7,8,10,11,12,13,14,15")
    End Function

    ''' <summary>The "my" lists of My work (my resources to my quotations).</summary>
    Friend Function GetLowerPreference(ByVal chosenOnly As Boolean) As String()
        Return MenuPreference(Constants.SETTING_GALNENIX_LEFT_MENU_MYWORK_LOWER, Constants.SETTING_GALNENIX_LEFT_MENU_ESS_MYWORK_LOWER, chosenOnly, "1,2,3,4,5,6,7,8,9,10")
    End Function

    Friend Function GetCreatePreference(ByVal chosenOnly As Boolean) As String()
        Return MenuPreference(Constants.SETTING_GALNENIX_LEFT_MENU_CREATE, Constants.SETTING_GALNENIX_LEFT_MENU_ESS_CREATE, chosenOnly, "1,2,3,4,5,6,7,8,9,10")
    End Function

    Friend Function GetSearchPreference(ByVal chosenOnly As Boolean) As String()
        Return MenuPreference(Constants.SETTING_GALNENIX_LEFT_MENU_SEARCH, Constants.SETTING_GALNENIX_LEFT_MENU_ESS_SEARCH, chosenOnly, "1,2,3,4,5,6,7,8,9,10")
    End Function

    Friend Function GetMenuModulesPreference(ByVal chosenOnly As Boolean) As String()
        ' Both licence types read the same setting, so self-service users share the modules
        ' preference.
        Return MenuPreference(Constants.SETTING_GALNENIX_MENU_MODULES, Constants.SETTING_GALNENIX_MENU_MODULES, chosenOnly, "1,2,3,4,5,6,7,8,9,10,11,12")
    End Function

    Private Function GetToolBarButtonsPreference(ByVal chosenOnly As Boolean) As String()
        ' Same full list as GetPreference, matching the codes of GALNENIXToolBarSelection.
        Return MenuPreference(Constants.SETTING_GALNENIX_TOOLBAR_BUTTONS, Constants.SETTING_GALNENIX_TOOLBAR_ESS_BUTTONS, chosenOnly, "1,2,3,4,5,6,7,8,10,11,12,13,14,15")
    End Function
#End Region

#Region "Refresh"
    ''' <summary>Shows the controls again as the settings now say: the designer ribbon's when it is loaded, else the command bars.</summary>
    Friend Sub RefreshMenuAndToolBar()
        ' Ribbon path. Each part is refreshed only if the ribbon has already stored its control,
        ' so calling this before the ribbon loads does nothing there.
        If OfficeCore.GetOfficeApplicationMajorVersion(Application.Version) >= 14 Then
            If _navRibbonGroup IsNot Nothing Then RefreshNavigationRibbons()
            If _menuRibbonGroup IsNot Nothing Then RefreshMenuRibbons()
            If _reportRibbon IsNot Nothing Then
                RemoveReportRibbonHandler()
                RefreshReportsRibbons()
            End If
            If _searchRibbonGroup IsNot Nothing Then RefreshSearchRibbons()
            If _galnenixHomeRibbonGroup IsNot Nothing Then
                ' Reset clears the save and view controls first, then ReRender draws them again
                ' for the current state.
                SetSaveViewVisibility(True, False, RenderMode.Reset)
                SetSaveViewVisibility(True, False, RenderMode.ReRender)
            End If
        Else
            RefreshMenuCaption()
            ' Every entry is hidden first, as the ribbon resets first, so only the chosen ones show.
            CheckMenuButtonVisibility(False, True)
            CheckToolbarButtonVisibility(False, True)
            CheckMenuButtonVisibility(True)
            CheckToolbarButtonVisibility(True)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same visible and reset flags to the page buttons, the search controls and the
    ''' save and view controls.
    ''' </summary>
    Friend Sub CheckToolbarButtonVisibility(Optional ByVal visible As Boolean = True, Optional ByVal reset As Boolean = False)
        SetToolBarButtonsVisibility(visible, reset)
        SetSearchButtonsVisibility(visible, reset)
        SetSaveViewVisibility(visible, reset)
    End Sub

    ''' <summary>Shows or hides a button; a reset also disables it.</summary>
    Private Sub SetButtonBehavior(ByVal button As CommandBarButton, ByVal visible As Boolean, ByVal reset As Boolean, ByVal enabled As Boolean)
        ' Buttons not yet rendered are Nothing and are skipped, so this can run before the tool
        ' bar exists.
        If button Is Nothing Then Return
        button.Visible = visible
        ' A reset always disables the button. With visible True, reset False and enabled True, the
        ' button shows and can be clicked.
        button.Enabled = enabled AndAlso Not reset
    End Sub

    ''' <summary>The selection's save and view state on the command bars (Outlook before 2010).</summary>
    Friend Sub EnableDisableSaveView(ByVal hasPermission As Boolean, ByVal visible As Boolean, ByVal isSaved As Boolean)
        ' The three save buttons and the two save menu entries get the same state. Entries not yet
        ' created are skipped.
        For Each button As CommandBarButton In {_quickSaveDefaultButton, _quickSaveButton, _saveAsButton, _quickSaveMenuButton, _saveAsMenuButton}
            If button IsNot Nothing Then
                button.Visible = visible
                ' Saving is allowed only with permission and while the item is unsaved. View needs
                ' a saved item, so when isSaved is True the save buttons are disabled and View is
                ' enabled.
                button.Enabled = hasPermission AndAlso Not isSaved
            End If
        Next
        If _viewButton IsNot Nothing Then
            _viewButton.Visible = visible
            _viewButton.Enabled = isSaved
        End If
    End Sub

    ''' <summary>The ribbon reads the selection's save and view state again.</summary>
    Friend Sub EnableDisableSaveViewRibbons(ByVal hasPermission As Boolean, ByVal visible As Boolean, ByVal isSaved As Boolean)
        ' The ribbon works out the save and view state itself from the current explorer selection.
        SynergyRibbon.RibbonX_Explorer_SelectionChange()
    End Sub

    Private Sub GetUnreadWorkflow()
        _myWorkMenuPopupMenu.Caption = OfficeCore.Term.String(35430, "My Work")
    End Sub
#End Region

#Region "Command bar rendering"
    Private Function AddPopup(ByVal popup As CommandBarPopup, ByVal controls As CommandBarControls, ByVal tag As String) As CommandBarPopup
        ' Created only when the field is Nothing. The last True makes the control temporary, so
        ' Outlook drops it when it closes.
        If popup Is Nothing Then
            popup = DirectCast(controls.Add(MsoControlType.msoControlPopup, missing, missing, missing, True), CommandBarPopup)
            popup.Tag = tag
        End If
        Return popup
    End Function

    ''' <summary>Adds the button once, hidden until the preferences show it, with its click handler.</summary>
    Private Sub AddButton(ByRef button As CommandBarButton, ByVal controls As CommandBarControls, ByVal tag As String, ByVal click As _CommandBarButtonEvents_ClickEventHandler, Optional ByVal visible As Boolean = False)
        ' The field is passed ByRef so the new control is stored in it. An existing button returns
        ' at once, so its Click handler is never attached twice.
        If button IsNot Nothing Then Return
        button = DirectCast(controls.Add(MsoControlType.msoControlButton, missing, missing, missing, True), CommandBarButton)
        button.Tag = tag
        ' Hidden by default. Only the visibility methods or an explicit True argument show it.
        button.Visible = visible
        AddHandler button.Click, click
    End Sub

    Private Sub RenderSaveMenuButtons()
        ' Sign-in, quick save and save as are shown at once, without waiting for a preference.
        AddButton(_loginMenuButton, _GALNENIXPopupMenu.Controls, "GALNENIXLoginMenu", Sub(c As CommandBarButton, ByRef cancel As Boolean) OfficeCore.DoLogIn(), True)
        AddButton(_quickSaveMenuButton, _GALNENIXPopupMenu.Controls, "GALNENIXQuickSaveMenu", AddressOf QuickSaveClick, True)
        AddButton(_saveAsMenuButton, _GALNENIXPopupMenu.Controls, "GALNENIXSaveAsMenu", AddressOf SaveAsClick, True)
    End Sub

    Private Sub RenderMyWorkMenuButtons()
        ' The popups are added to _GALNENIXPopupMenu, so that menu must exist before any of these
        ' render methods run.
        _myWorkMenuPopupMenu = AddPopup(_myWorkMenuPopupMenu, _GALNENIXPopupMenu.Controls, "GALNENIXMyWorkMenu")
        Dim controls As CommandBarControls = _myWorkMenuPopupMenu.Controls
        AddButton(_myHomepageMenuButton, controls, "GALNENIXMyHomepage", AddressOf HomepageButtonClick)
        AddButton(_myPreferencesMenuButton, controls, "GALNENIXMyPreferences", AddressOf PreferencesButtonClick)
        AddButton(_myExplorerMenuButton, controls, "GALNENIXMyExplorer", AddressOf ExplorerButtonClick)
        AddButton(_myCalendarMenuButton, controls, "GALNENIXMyCalendar", AddressOf CalendarButtonClick)
        AddButton(_myPlanningMenuButton, controls, "GALNENIXMyPlanning", AddressOf PlanningButtonClick)
        AddButton(_myNewsMenuButton, controls, "GALNENIXMyNews", AddressOf NewsButtonClick)
        AddButton(_myCreateMenuButton, controls, "GALNENIXMyCreate", AddressOf CreateButtonClick)
        AddButton(_myFavouritesMenuButton, controls, "GALNENIXMyFavourites", AddressOf FavouritesButtonClick)
        AddButton(_myWorkflowMenuButton, controls, "GALNENIXMyWorkflow", AddressOf WorkflowButtonClick)
        AddButton(_myMeMenuButton, controls, "GALNENIXMyMe", AddressOf MeButtonClick)
        AddButton(_myHistoryMenuButton, controls, "GALNENIXMyHistory", AddressOf HistoryButtonClick)
        AddButton(_myRecentMenuButton, controls, "GALNENIXMyRecent", AddressOf RecentButtonClick)
        AddButton(_myCatalogMenuButton, controls, "GALNENIXMyCatalog", AddressOf CatalogButtonClick)
        AddButton(_myForumMenuButton, controls, "GALNENIXMyForum", AddressOf ForumButtonClick)
        ' The lower preference's entries, each opening the page of the ribbon's entry for its code.
        AddButton(_myResourcesMenuButton, controls, "GALNENIXMyResources", Sub(c As CommandBarButton, ByRef cancel As Boolean) NavigateUrl("/HRMResources.aspx?View=0&Involvement=0", ""))
        AddButton(_myAccountsMenuButton, controls, "GALNENIXMyAccounts", Sub(c As CommandBarButton, ByRef cancel As Boolean) NavigateUrl("/CRMAccounts.aspx", ""))
        AddButton(_myRequestsMenuButton, controls, "GALNENIXMyRequests", Sub(c As CommandBarButton, ByRef cancel As Boolean) NavigateUrl("/WflRequests.aspx?Show=1&View=-2&Source=R", ""))
        ' The lambda reads ResourceID when clicked, not when rendered, so the link follows whoever
        ' is signed in at that moment.
        AddButton(_myItemsMenuButton, controls, "GALNENIXMyItems", Sub(c As CommandBarButton, ByRef cancel As Boolean) NavigateUrl("/LogMyItems.aspx?SCAction=1&Involvement=2&Employee=" & OfficeCore.Resource.ResourceID, ""))
        AddButton(_myProjectsMenuButton, controls, "GALNENIXMyProjects", Sub(c As CommandBarButton, ByRef cancel As Boolean) NavigateUrl("/ProMyProjects.aspx?View=MyProjects&resID=" & OfficeCore.Resource.ResourceID & "&RestrictionTitle=Projects%3a+" & OfficeCore.Resource.FullName & "&SCAction=15", ""))
        AddButton(_myDocumentsMenuButton, controls, "GALNENIXMyDocuments", Sub(c As CommandBarButton, ByRef cancel As Boolean) NavigateUrl("/DocList.aspx?Source=MyDocuments", ""))
        AddButton(_myAssetsMenuButton, controls, "GALNENIXMyAssets", Sub(c As CommandBarButton, ByRef cancel As Boolean) NavigateUrl("/AssAssets.aspx?Resource=" & OfficeCore.Resource.ResourceID, ""))
        AddButton(_myInvoicesMenuButton, controls, "GALNENIXMyInvoices", AddressOf MyInvoicesButtonClick)
        AddButton(_myOpportunitiesMenuButton, controls, "GALNENIXMyOpportunities", AddressOf MyOpportunitiesButtonClick)
        AddButton(_myQuotationsMenuButton, controls, "GALNENIXMyQuotations", AddressOf MyQuotationsButtonClick)
    End Sub

    Private Sub RenderCreateMenuButtons()
        _createMenuPopupMenu = AddPopup(_createMenuPopupMenu, _GALNENIXPopupMenu.Controls, "GALNENIXCreateMenu")
        Dim controls As CommandBarControls = _createMenuPopupMenu.Controls
        ' The create entries stay hidden until the create preference shows them.
        AddButton(_createResourceMenuButton, controls, "GALNENIXCreateResource", AddressOf CreateResourceClick)
        AddButton(_createAccountsMenuButton, controls, "GALNENIXCreateAccount", AddressOf CreateAccountClick)
        AddButton(_createRequestMenuButton, controls, "GALNENIXCreateRequest", AddressOf CreateRequestClick)
        AddButton(_createItemMenuButton, controls, "GALNENIXCreateItem", AddressOf CreateItemClick)
        AddButton(_createProjectMenuButton, controls, "GALNENIXCreateProject", AddressOf CreateProjectClick)
        AddButton(_createDocumentMenuButton, controls, "GALNENIXCreateDocument", AddressOf CreateDocumentClick)
        AddButton(_createAssetsMenuButton, controls, "GALNENIXCreateAsset", AddressOf CreateAssetClick)
        AddButton(_createInvoicesMenuButton, controls, "GALNENIXCreateInvoice", AddressOf CreateInvoiceClick)
        AddButton(_createOpportunitiesMenuButton, controls, "GALNENIXCreateOpportunity", AddressOf CreateOpportunityClick)
        AddButton(_createQuotationsMenuButton, controls, "GALNENIXCreateQuotation", AddressOf CreateQuotationClick)
    End Sub

    Private Sub RenderReportMenuButtons()
        _reportsMenuPopupMenu = AddPopup(_reportsMenuPopupMenu, _GALNENIXPopupMenu.Controls, "GALNENIXReportsMenu")
        Dim controls As CommandBarControls = _reportsMenuPopupMenu.Controls
        ' One button per MenuModules code, from documents (1) to marketing (12).
        AddButton(_reportDocumentsMenuButton, controls, "GALNENIXReportDocuments", AddressOf ReportDocumentsClick)
        AddButton(_reportHRMMenuButton, controls, "GALNENIXReportHRM", AddressOf ReportHRMClick)
        AddButton(_reportFinancialMenuButton, controls, "GALNENIXReportFinancial", AddressOf ReportFinancialClick)
        AddButton(_reportLogisticsMenuButton, controls, "GALNENIXReportLogistics", AddressOf ReportLogisticsClick)
        AddButton(_reportCustomersMenuButton, controls, "GALNENIXReportCustomers", AddressOf ReportCustomersClick)
        AddButton(_reportWorkflowMenuButton, controls, "GALNENIXReportWorkflow", AddressOf ReportWorkflowClick)
        AddButton(_reportProjectMenuButton, controls, "GALNENIXReportProject", AddressOf ReportProjectClick)
        AddButton(_reportAssetsMenuButton, controls, "GALNENIXReportAssets", AddressOf ReportAssetsClick)
        AddButton(_reportCashflowMenuButton, controls, "GALNENIXReportCashflow", AddressOf ReportCashflowClick)
        AddButton(_reportSystemMenuButton, controls, "GALNENIXReportSystem", AddressOf ReportSystemClick)
        AddButton(_reportSuppliersMenuButton, controls, "GALNENIXReportSuppliers", AddressOf ReportSuppliersClick)
        AddButton(_reportMarketingMenuButton, controls, "GALNENIXReportMarketing", AddressOf ReportMarketingClick)
    End Sub

    Private Sub RenderDownloadContactsMenuButtons()
        AddButton(_downloadContactsMenuButton, _GALNENIXPopupMenu.Controls, "GALNENIXDownloadContacts", AddressOf ImportContactsClick)
        ' Set on every call, even when the button already existed, so the licence type decides on
        ' each render.
        _downloadContactsMenuButton.Visible = OfficeCore.Resource.UserLicenseType <> UserLicenseType.EmployeeSelfService
    End Sub

    Private Sub RenderPreferencesMenuButtons()
        _preferencesPopupMenu = AddPopup(_preferencesPopupMenu, _GALNENIXPopupMenu.Controls, "GALNENIXPreferencesMenu")
        ' Shown when created. The line after the next button hides it for self-service licences.
        AddButton(_preferencesMenuButton, _preferencesPopupMenu.Controls, "GALNENIXPreferencesEditMenu", AddressOf PreferencesMenuClick, True)
        AddButton(_preferencesSaveOptionsButton, _preferencesPopupMenu.Controls, "GALNENIXPreferencesSaveOptions", Sub(c As CommandBarButton, ByRef cancel As Boolean) PreferencesSaveOptionsClick(), True)
        AddButton(_folderSettingOverview, _preferencesPopupMenu.Controls, "GALNENIXFolderSettingOverview", AddressOf FolderSettingOverviewMenuClick, True)
        ' The visibility argument only counts when the button is first created. A later change to
        ' UseRoamingProfile does not show or hide it.
        AddButton(_synergyWebAddressMenuButton, _preferencesPopupMenu.Controls, "GALNENIXWebAddress", AddressOf SynergyWebAddressClick, Not OfficeCore.Setting.UseRoamingProfile)
        _preferencesMenuButton.Visible = OfficeCore.Resource.UserLicenseType <> UserLicenseType.EmployeeSelfService
    End Sub

    Private Sub RenderUpdateSettingsButtons()
        AddButton(_updateSettingsMenuButton, _GALNENIXPopupMenu.Controls, "GALNENIXUpdateSettings", AddressOf UpdateSettingsMenuClick, True)
    End Sub

    Private Sub RenderHelpMenuButtons()
        AddButton(_helpMenuButton, _GALNENIXPopupMenu.Controls, "GALNENIXHelp", AddressOf HelpMenuClick, True)
    End Sub

    ''' <summary>The Synergy tool bar: login, the pages of the tool bar preference, search, save and view.</summary>
    Private Sub RenderToolBarButtons()
        ' Finds or adds the tool bar on every call, so the render methods never keep a stale bar.
        Dim controls As CommandBarControls = ToolBar().Controls
        AddButton(_LoginButton, controls, "GALNENIXLogin", Sub(c As CommandBarButton, ByRef cancel As Boolean) OfficeCore.DoLogIn(), True)
        AddButton(_homepageButton, controls, "GALNENIXHomepage", AddressOf HomepageButtonClick)
        AddButton(_preferencesButton, controls, "GALNENIXPreferences", AddressOf PreferencesButtonClick)
        AddButton(_explorerButton, controls, "GALNENIXExplorer", AddressOf ExplorerButtonClick)
        AddButton(_calendarButton, controls, "GALNENIXCalendar", AddressOf CalendarButtonClick)
        AddButton(_planningButton, controls, "GALNENIXPlanning", AddressOf PlanningButtonClick)
        AddButton(_newsButton, controls, "GALNENIXNews", AddressOf NewsButtonClick)
        AddButton(_createButton, controls, "GALNENIXCreate", AddressOf CreateButtonClick)
        AddButton(_favouritesButton, controls, "GALNENIXFavourites", AddressOf FavouritesButtonClick)
        AddButton(_workflowButton, controls, "GALNENIXWorkflow", AddressOf WorkflowButtonClick)
        AddButton(_meButton, controls, "GALNENIXMe", AddressOf MeButtonClick)
        AddButton(_historyButton, controls, "GALNENIXHistory", AddressOf HistoryButtonClick)
        AddButton(_recentButton, controls, "GALNENIXRecent", AddressOf RecentButtonClick)
        AddButton(_catalogButton, controls, "GALNENIXCatalog", AddressOf CatalogButtonClick)
        AddButton(_forumButton, controls, "GALNENIXForum", AddressOf ForumButtonClick)
        RenderSearchButtons(False, True)
        RenderSaveViewButtons(False)
        RefreshMenuCaption()
    End Sub

    Private Function ToolBar() As CommandBar
        Dim bars As CommandBars = Application.ActiveExplorer().CommandBars
        ' Returns the existing bar when the lookup gives one. Otherwise it adds a new bar that is
        ' not a menu bar and, by the last True, is temporary.
        Return If(bars("Synergy"), bars.Add("Synergy", missing, False, True))
    End Function

    ''' <summary>The search kinds of the search preference, the chosen kind's button and the text box.</summary>
    Private Sub RenderSearchButtons(ByVal reset As Boolean, ByVal visible As Boolean)
        Dim controls As CommandBarControls = ToolBar().Controls
        ' The search kind buttons go into this popup and start hidden, waiting for the search
        ' preference.
        _searchEntityPopupMenu = AddPopup(_searchEntityPopupMenu, controls, "GALNENIXSearchEntityMenu")
        Dim kinds As CommandBarControls = _searchEntityPopupMenu.Controls
        AddButton(_searchResourceButton, kinds, "GALNENIXSearchResource", AddressOf SearchResourceClick)
        AddButton(_searchAccountsButton, kinds, "GALNENIXSearchAccount", AddressOf SearchAccountClick)
        AddButton(_searchRequestButton, kinds, "GALNENIXSearchRequest", AddressOf SearchRequestClick)
        AddButton(_searchItemButton, kinds, "GALNENIXSearchItem", AddressOf SearchItemClick)
        AddButton(_searchProjectButton, kinds, "GALNENIXSearchProject", AddressOf SearchProjectClick)
        AddButton(_searchDocumentButton, kinds, "GALNENIXSearchDocument", AddressOf SearchDocumentClick)
        AddButton(_searchAssetsButton, kinds, "GALNENIXSearchAsset", AddressOf SearchAssetClick)
        AddButton(_searchInvoicesButton, kinds, "GALNENIXSearchInvoice", AddressOf SearchInvoiceClick)
        AddButton(_searchOpportunitiesButton, kinds, "GALNENIXSearchOpportunity", AddressOf SearchOpportunityClick)
        AddButton(_searchQuotationsButton, kinds, "GALNENIXSearchQuotation", AddressOf SearchQuotationClick)
        ' The search button takes the visible argument only when it is first created.
        AddButton(_searchEntityButton, controls, "GALNENIXSearchEntity", Sub(c As CommandBarButton, ByRef cancel As Boolean) SearchButtonClick(), visible)
        ' Added as a temporary edit control once. Its visibility is then set on every call.
        If _searchTextBox Is Nothing Then
            _searchTextBox = DirectCast(controls.Add(MsoControlType.msoControlEdit, missing, missing, missing, True), CommandBarComboBox)
            _searchTextBox.Tag = "GALNENIXSearchText"
        End If
        _searchTextBox.Visible = visible
    End Sub

    Private Sub RenderSaveViewButtons(ByVal reset As Boolean)
        Dim controls As CommandBarControls = ToolBar().Controls
        ' The default quick save button, the popup with quick save and save as, and View all start
        ' visible. EnableDisableSaveView later decides whether each is enabled.
        AddButton(_quickSaveDefaultButton, controls, "GALNENIXQuickSaveToolbar", AddressOf QuickSaveClick, True)
        _quickSavePopupMenu = AddPopup(_quickSavePopupMenu, controls, "GALNENIXQuickSaveToolbarPopup")
        AddButton(_quickSaveButton, _quickSavePopupMenu.Controls, "GALNENIXQuickSaveToolbarPopupButton", AddressOf QuickSaveClick, True)
        AddButton(_saveAsButton, _quickSavePopupMenu.Controls, "GALNENIXSaveAsToolbarPopupButton", AddressOf SaveAsClick, True)
        AddButton(_viewButton, controls, "GALNENIXViewToolbar", AddressOf ViewClick, True)
    End Sub

    ''' <summary>Removes the save and view buttons, so that they are rendered anew.</summary>
    Private Sub ResetSaveViewButtons()
        ' Deleting the popup also removes the quick save and save as buttons inside it, so only
        ' three controls need deleting.
        For Each control As CommandBarControl In {_quickSaveDefaultButton, _quickSavePopupMenu, _viewButton}
            If control IsNot Nothing Then control.Delete(True)
        Next
        ' All five fields are cleared because AddButton and AddPopup skip fields that are not
        ' Nothing. Without this, RenderSaveViewButtons would not recreate the deleted controls.
        _quickSaveDefaultButton = Nothing
        _quickSavePopupMenu = Nothing
        _quickSaveButton = Nothing
        _saveAsButton = Nothing
        _viewButton = Nothing
    End Sub
#End Region

End Class
