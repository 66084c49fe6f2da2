' Fills and shows the ribbon controls of the add-in: the reports drop-down, the save and view
' buttons, the navigation group and the menu group. RefreshReportsRibbons turns the user's module
' preference codes into drop-down entries. It also stores those codes in _modulesPreference, and
' RemoveReportRibbonHandler walks them again in the same order to detach click handlers by
' position. The other refreshers set localized labels, images and tips, and the save and view
' refresher also attaches click handlers. RefreshMenuRibbons hands the rest of its work to
' RefreshMyWorkRibbons and RefreshCreateRibbons.
Imports Calvetro
Imports BrimeDor.Office
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.PlugInModel
Imports BrimeDor.Office.WerkmapControls
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Common
Imports Microsoft.Office.Tools.Ribbon
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Interop.Outlook
Imports System.Runtime.InteropServices.Expando
Imports System.Runtime.InteropServices
Imports Synergy = BrimeDor.Office.Client
Imports System.ComponentModel
Imports syn = BrimeDor.Office.Client.ClientCore

Partial Public NotInheritable Class CalvetroAddIn
    Inherits Microsoft.Office.Tools.Outlook.OutlookAddInBase

#Region "Ribbon Refreshers"

    ''' <summary>
    ''' Rebuilds the reports drop-down. It pads the drop-down to twelve item slots, fills the first
    ''' slots from the module preference codes, removes the unused slots after them, and shows the
    ''' drop-down only if at least one code was recognized.
    ''' </summary>
    Private Sub RefreshReportsRibbons()
        'reset reports
        Dim maxRibbons As Integer = 12
        ' Pads up to index 11. For example, with 5 existing items the loop runs for 5 to 11 and
        ' adds 7 items, giving 12. With 12 or more items the loop body never runs.
        Dim ribbonCount As Integer = _reportRibbon.Items.Count
        For index = ribbonCount To maxRibbons - 1 '0 to 11 allowed
            _reportRibbon.Items.Add(Globals.Factory.GetRibbonFactory.CreateRibbonDropDownItem())
        Next
        ' Read-only licenses hide the drop-down and leave before preferences are read, so
        ' _modulesPreference keeps whatever an earlier call stored. Otherwise the drop-down stays
        ' hidden until a non-null preference array makes it visible again.
        If OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.ReadOnly Then
            _reportRibbon.Visible = False
            Return
        Else
            _reportRibbon.Visible = False
        End If


        'Get menu ids
        Dim menuNames As String() = GetMenuModulesPreference(True)
        ' Becomes True only when a code from "1" to "12" is matched, so an array of only unknown
        ' codes leaves the drop-down hidden.
        Dim isvisible As Boolean = False

        Dim currentMenuCount As Integer
        Dim newMenuCount As Integer
        Dim reportIndex As Integer

        ' Stored even when it is Nothing, so RemoveReportRibbonHandler later sees the same codes,
        ' in the same order, that were used to fill the slots.
        _modulesPreference = menuNames

        'add new menu
        If menuNames IsNot Nothing Then

            ' Each label and tip comes from OfficeCore.Term.String, using a numeric term id and a
            ' default text.
            _reportRibbon.Label = OfficeCore.Term.String(211, "Reports") 'Reports
            _reportRibbon.ScreenTip = OfficeCore.Term.String(35843, "Reports in Calvetro Synergy Enterprise")
            _reportRibbon.Image = OfficeCore.GetResourceBitmap("Reports_32")
            _reportRibbon.Visible = True

            newMenuCount = UBound(menuNames)
            ' Trimming below assumes twelve slots, which matches the padding above when the
            ' drop-down started with at most twelve items.
            currentMenuCount = maxRibbons
            ' Slots are filled in the order of the preference array, not in code order. Each
            ' recognized entry, duplicates included, takes the next slot through reportIndex, and
            ' unknown codes use no slot. All recognized entries must fit within the padded slots.
            For index As Integer = 0 To UBound(menuNames)
                Dim itm As String = menuNames(index)
                ' Each code gets a label, a blank image and a MenuModules value as its Tag. The
                ' Tag is what tells slots apart once they are filled.
                If itm = "1" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(8550, "Documents") 'Documents
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.Documents
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "2" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(32656, "HRM") '"HRM"
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.HRM
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "3" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(3426, "Financial")
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.Financial
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "4" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(19646, "Logistics")
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.Logistics
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "5" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(61, "Customers")
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.Customers
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "6" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(224, "Workflow")
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.Workflow
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "7" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(8657, "Project")
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.Project
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "8" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(2264, "Assets")
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.Assets
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "9" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(26437, "Cash flow")
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.Cashflow
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "10" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(6358, "System")
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.System
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "11" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(25591, "Suppliers")
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.Suppliers
                    reportIndex = reportIndex + 1
                    isvisible = True
                ElseIf itm = "12" Then
                    _reportRibbon.Items(reportIndex).Label = OfficeCore.Term.String(6436, "Marketing")
                    _reportRibbon.Items(reportIndex).Image = OfficeCore.GetResourceBitmap("Blank")
                    _reportRibbon.Items(reportIndex).Tag = MenuModules.Marketing
                    reportIndex = reportIndex + 1
                    isvisible = True
                End If

            Next

            ' Removes the unused trailing slots. RemoveAt always uses reportIndex because each
            ' removal shifts the later items down one place. Example: codes {"3","7","99"} fill
            ' slot 0 with Financial and slot 1 with Project, and skip "99". reportIndex is then 2,
            ' so the loop runs for 2 to 11, removes ten items and leaves two.
            If reportIndex < currentMenuCount Then
                For cnt As Integer = reportIndex To (currentMenuCount - 1)
                    _reportRibbon.Items.RemoveAt(reportIndex)
                Next
            End If

        End If

        ' Sets the final visibility. It stays False when menuNames is Nothing or when no code
        ' matched.
        _reportRibbon.Visible = isvisible
    End Sub

    ''' <summary>
    ''' Detaches the search box and Go button handlers, but only when a search links preference is
    ''' held.
    ''' </summary>
    Private Sub RemoveSearchEntityHandler()
        If _searchLinksPreference IsNot Nothing Then
            RemoveHandler _searchBoxRibbon.TextChanged, AddressOf SearchBoxRibbonTextChanged
            RemoveHandler _searchGoRibbon.Click, AddressOf SearchGoRibbonClick
        End If
    End Sub

    ''' <summary>
    ''' Detaches the report click handlers by position. The method assumes the buttons follow the
    ''' same order that RefreshReportsRibbons used for _modulesPreference.
    ''' </summary>
    Private Sub RemoveReportRibbonHandler()
        ' For an Integer, Nothing is 0, so the walk starts at the first button.
        Dim currentIndex As Integer = Nothing
        Dim itm As String
        If _modulesPreference IsNot Nothing Then
            For index As Integer = 0 To UBound(_modulesPreference)
                itm = _modulesPreference(index)

                ' currentIndex advances only for codes "1" to "12", just as reportIndex does
                ' during the fill. The nth recognized code therefore lines up with the nth button,
                ' and unknown codes are skipped without moving the position.
                If itm = "1" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportDocumentsRibbonClick
                    currentIndex += 1
                ElseIf itm = "2" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportHRMRibbonClick
                    currentIndex += 1
                ElseIf itm = "3" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportFinancialRibbonClick
                    currentIndex += 1
                ElseIf itm = "4" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportLogisticsRibbonClick
                    currentIndex += 1
                ElseIf itm = "5" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportCustomersRibbonClick
                    currentIndex += 1
                ElseIf itm = "6" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportWorkflowRibbonClick
                    currentIndex += 1
                ElseIf itm = "7" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportProjectRibbonClick
                    currentIndex += 1
                ElseIf itm = "8" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportAssetsRibbonClick
                    currentIndex += 1
                ElseIf itm = "9" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportCashflowRibbonClick
                    currentIndex += 1
                ElseIf itm = "10" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportSystemRibbonClick
                    currentIndex += 1
                ElseIf itm = "11" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportSuppliersRibbonClick
                    currentIndex += 1
                ElseIf itm = "12" Then
                    RemoveHandler _reportRibbon.Buttons(currentIndex).Click, AddressOf ReportMarketingRibbonClick
                    currentIndex += 1
                End If

            Next
        End If
    End Sub


    ''' <summary>
    ''' Sets up the Save, Save as and View controls, each in two copies, one with a Home name and
    ''' one with a Syn name. Every call sets the labels and visibility and attaches the click
    ''' handlers.
    ''' </summary>
    Private Sub RefreshSaveViewRibbons()
        ' This group label is the literal text "Synergy", while the other labels here come from
        ' Term.String.
        _galnenixHomeRibbonGroup.Label = "Synergy"
        _galnenixHomeRibbonGroup.Visible = True
        _galnenixSaveandViewRibbonGroup.Label = OfficeCore.Term.String(38480, "Save and View")
        _galnenixSaveandViewRibbonGroup.Visible = True

        ' The large Save button reuses term 24522 for both its label and its screen tip. Its super
        ' tip comes from a separate term.
        _galnenixHomeSaveRibbon.Label = OfficeCore.Term.String(24522, "Save")
        _galnenixHomeSaveRibbon.Image = OfficeCore.GetResourceBitmap("QuickSave_Large")
        _galnenixHomeSaveRibbon.ScreenTip = OfficeCore.Term.String(24522, "Save")
        _galnenixHomeSaveRibbon.SuperTip = OfficeCore.Term.String(35844, "Save selected item to Calvetro Synergy Enterprise")
        _galnenixHomeSaveRibbon.Visible = True
        ' Both large Save buttons and both quick-save pop-up items run the same
        ' RibbonQuickSaveClick handler, so the two copies behave the same.
        AddHandler _galnenixHomeSaveRibbon.Click, AddressOf RibbonQuickSaveClick

        _galnenixSynSaveRibbon.Label = OfficeCore.Term.String(24522, "Save")
        _galnenixSynSaveRibbon.Image = OfficeCore.GetResourceBitmap("QuickSave_Large")
        _galnenixSynSaveRibbon.ScreenTip = OfficeCore.Term.String(24522, "Save")
        _galnenixSynSaveRibbon.SuperTip = OfficeCore.Term.String(35844, "Save selected item to Calvetro Synergy Enterprise")
        _galnenixSynSaveRibbon.Visible = True
        AddHandler _galnenixSynSaveRibbon.Click, AddressOf RibbonQuickSaveClick

        ' The pop-up items use the small "QuickSave" image and set no tips, unlike the large
        ' buttons.
        _galnenixHomeQuickSavePopRibbon.Label = OfficeCore.Term.String(24522, "Save")
        _galnenixHomeQuickSavePopRibbon.Image = OfficeCore.GetResourceBitmap("QuickSave")
        _galnenixHomeQuickSavePopRibbon.Visible = True
        AddHandler _galnenixHomeQuickSavePopRibbon.Click, AddressOf RibbonQuickSaveClick

        _galnenixSynQuickSavePopRibbon.Label = OfficeCore.Term.String(24522, "Save")
        _galnenixSynQuickSavePopRibbon.Image = OfficeCore.GetResourceBitmap("QuickSave")
        _galnenixSynQuickSavePopRibbon.Visible = True
        AddHandler _galnenixSynQuickSavePopRibbon.Click, AddressOf RibbonQuickSaveClick

        _galnenixHomeSaveAsPopRibbon.Label = OfficeCore.Term.String(9879, "Save as")
        _galnenixHomeSaveAsPopRibbon.Image = OfficeCore.GetResourceBitmap("QuickSave")
        _galnenixHomeSaveAsPopRibbon.Visible = True
        ' Save as in both copies runs RibbonSaveAsClick, and View in both copies runs
        ' RibbonViewClick.
        AddHandler _galnenixHomeSaveAsPopRibbon.Click, AddressOf RibbonSaveAsClick

        _galnenixSynSaveAsPopRibbon.Label = OfficeCore.Term.String(9879, "Save as")
        _galnenixSynSaveAsPopRibbon.Image = OfficeCore.GetResourceBitmap("QuickSave")
        _galnenixSynSaveAsPopRibbon.Visible = True
        AddHandler _galnenixSynSaveAsPopRibbon.Click, AddressOf RibbonSaveAsClick

        _galnenixHomeViewRibbon.Label = OfficeCore.Term.String(33, "View")
        _galnenixHomeViewRibbon.Image = OfficeCore.GetResourceBitmap("View_Large")
        _galnenixHomeViewRibbon.ScreenTip = OfficeCore.Term.String(33, "View")
        _galnenixHomeViewRibbon.SuperTip = OfficeCore.Term.String(35845, "View the selected item in Calvetro Synergy Enterprise")
        _galnenixHomeViewRibbon.Visible = True
        AddHandler _galnenixHomeViewRibbon.Click, AddressOf RibbonViewClick

        _galnenixSynViewRibbon.Label = OfficeCore.Term.String(33, "View")
        _galnenixSynViewRibbon.Image = OfficeCore.GetResourceBitmap("View_Large")
        _galnenixSynViewRibbon.ScreenTip = OfficeCore.Term.String(33, "View")
        _galnenixSynViewRibbon.SuperTip = OfficeCore.Term.String(35845, "View the selected item in Calvetro Synergy Enterprise")
        _galnenixSynViewRibbon.Visible = True
        AddHandler _galnenixSynViewRibbon.Click, AddressOf RibbonViewClick

    End Sub

    ''' <summary>
    ''' Only updates the labels and screen tips of the group and the Back and Forward buttons. It
    ''' does not change visibility or attach handlers.
    ''' </summary>
    Private Sub RefreshNavigationRibbons()
        _navRibbonGroup.Label = OfficeCore.Term.String(37459, "Navigation")

        _navBackRibbon.Label = OfficeCore.Term.String(8365, "Back")
        _navBackRibbon.ScreenTip = OfficeCore.Term.String(8179, "Go to previous page")
        _navForwardRibbon.Label = OfficeCore.Term.String(29499, "Forward")
        _navForwardRibbon.ScreenTip = OfficeCore.Term.String(8177, "Go to next page")


    End Sub

    ''' <summary>
    ''' Localizes the menu group, Home and Workflow, then refreshes the My Work and Create controls.
    ''' Those two calls run after this group's labels are set.
    ''' </summary>
    Private Sub RefreshMenuRibbons()
        _menuRibbonGroup.Label = OfficeCore.Term.String(16514, "Menu")

        _menuHomeRibbon.Label = OfficeCore.Term.String(36995, "Home")
        _menuHomeRibbon.ScreenTip = OfficeCore.Term.String(35830, "Homepage in Calvetro Synergy Enterprise")

        ' Reuses term 224, the same Workflow term used for the reports drop-down entry.
        _menuWorkflowRibbon.Label = OfficeCore.Term.String(224, "Workflow")
        _menuWorkflowRibbon.ScreenTip = OfficeCore.Term.String(37592, "My workflow in Calvetro Synergy Enterprise")

        RefreshMyWorkRibbons()
        RefreshCreateRibbons()
    End Sub

#End Region

End Class
