' Supplies the ribbon for an Outlook add-in: Office loads one of several embedded ribbon XML
' layouts through GetCustomUI, then calls the public methods here by name for labels, images,
' tips, enabled, visible and pressed state, and clicks. Dynamic menus are built in two steps:
' GetItemCount re-reads the user's preferences, keeps only known codes and caches them in arrays,
' and the item label, image and click methods then read those arrays by position. Save and view
' buttons are re-evaluated from the explorer selection or the open inspector whenever
' RibbonX_Explorer_SelectionChange or RibbonX_Inspector_Activate records the event in the shared
' eventAction field and invalidates the affected controls. Those shared methods and several click
' handlers use the shared ribbon reference, so Ribbon_Load has to run before any of them.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Tools.Outlook
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.VisualStudio.Tools.Applications.Runtime

''' <summary>
''' COM visibility is needed because Office calls the ribbon callbacks through COM, finding each
''' public method by the callback name given in the ribbon XML. The signatures therefore have to
''' stay as they are.
''' </summary>
<ComVisible(True)> _
Public Class SynergyRibbon
    Implements IRibbonExtensibility

    ''' <summary>
    ''' Shared by every instance and every compose window. The toggle click sets it and Ribbon_Load
    ''' clears it. While it is True, GetPressed reports saveatsend_Pressed instead of deriving the
    ''' state from the email-management setting.
    ''' </summary>
    Public Shared saveatsend_isDirty As Boolean
    Public Shared saveatsend_Pressed As Boolean 'this field will contain the true(if buttinIsPressed) or false(if buttonIsRelesed)
    ''' <summary>
    ''' Shared so that the shared invalidation methods can reach it. It stays Nothing until Office
    ''' calls Ribbon_Load, and every InvalidateControl or Invalidate call depends on it being set.
    ''' </summary>
    Private Shared ribbon As IRibbonUI

    ''' <summary>
    ''' Raw My Work button codes from the add-in, reloaded on each GetItemCount and visibility check
    ''' for the My Work menu. Entries are numeric text.
    ''' </summary>
    Private buttonsPreference As String()
    ''' <summary>
    ''' Raw My Work search-link codes, reloaded together with buttonsPreference. The same code can
    ''' appear in both lists with a different meaning.
    ''' </summary>
    Private searchLinksPreference As String()
    ''' <summary>
    ''' Merged and filtered My Work list built by GetItemCount: accepted button codes first, then
    ''' accepted search-link codes. The item callbacks use Office's item index straight into this
    ''' array.
    ''' </summary>
    Private allPreferences As String()
    ''' <summary>
    ''' Runs parallel to allPreferences and tells which source list each entry came from. It holds
    ''' the enum value converted to text, and it is not trimmed like allPreferences, so only the
    ''' first count entries are meaningful.
    ''' </summary>
    Private preferencesType As String()
    Private createPreferences As String()
    ''' <summary>
    ''' Create-menu codes kept by the 1–10 filter in GetItemCount and read by position in
    ''' GetCreateItemLabel and CreateItemClick.
    ''' </summary>
    Private allCreatePreferences As String()
    Private modulesPreference As String()
    ''' <summary>
    ''' Reports-menu codes kept by the 1–12 filter in GetItemCount and read by position in
    ''' GetReportItemLabel and ReportItemClick.
    ''' </summary>
    Private allModulesPreference As String()
    ''' <summary>
    ''' Last text received from the search box. GetText echoes it back, and the Go button searches
    ''' with it.
    ''' </summary>
    Private searchBoxText As String

    ''' <summary>
    ''' Set together with the add-in's _selectedSearchEntity when a search type is picked. The label
    ''' and search code shown here read the add-in's copy, not this field.
    ''' </summary>
    Private selectedSearchEntity As SearchEntity
    Private searchPreferences As String()
    ''' <summary>
    ''' Search-type codes kept by the 1–10 filter. Click handling and the fallback label read them
    ''' by position, so GetItemCount has to have filled this array first.
    ''' </summary>
    Private allSearchPreferences As String()

#Region " Public Methods "
    ''' <summary>
    ''' Records which kind of event last triggered invalidation, and GetEnabled checks it. The
    ''' shared field starts at its default value, ExplorerSelectionChange, so explorer controls are
    ''' evaluated as if a selection change had already happened.
    ''' </summary>
    Private Enum EventActions
        ExplorerSelectionChange
        InspectorActivate
    End Enum
    ''' <summary>
    ''' Tags each merged My Work entry so that one code, for example "3", can mean Explorer as a
    ''' button and My requests as a search link.
    ''' </summary>
    Private Enum PreferecenType
        Button
        SearchLink
    End Enum

    ''' <summary>
    ''' Holds the inspector wrapper last located by the save-at-send toggle. It is Nothing when the
    ''' active inspector has no wrapper.
    ''' </summary>
    Friend _inspector As InspectorWrapper

#Region "RibbonUI"
    ''' <summary>
    ''' Office calls this once for each ribbon type and gets back the XML text of the matching
    ''' embedded resource. Any ribbon ID that is not listed returns Nothing, so those windows get no
    ''' custom ribbon from this add-in.
    ''' </summary>
    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements IRibbonExtensibility.GetCustomUI
        ' The version check picks the layout: a major version of 14 or higher gets the current
        ' XML, and anything lower gets the resource with the 2007 suffix.
        Dim majorversion As Integer = OfficeCore.GetOfficeApplicationMajorVersion(Globals.CalvetroAddin.Application.Version)

        Select Case ribbonID
            Case "Microsoft.Outlook.Mail.Read"
                Return GetResourceText("BrimeDor.Office.Outlook.ReadMessageRibbon.xml")
            Case "Microsoft.Outlook.Explorer"
                If majorversion >= 14 Then
                    Return GetResourceText("BrimeDor.Office.Outlook.SynergyRibbon.xml") 'Current Layout
                Else
                    Return GetResourceText("BrimeDor.Office.Outlook.SynergyRibbon2007.xml")
                End If
            Case "Microsoft.Outlook.Mail.Compose"
                If majorversion >= 14 Then
                    Return GetResourceText("BrimeDor.Office.Outlook.NewMessageRibbon.xml") 'Current Layout
                Else
                    Return GetResourceText("BrimeDor.Office.Outlook.NewMessageRibbon2007.xml")
                End If
        End Select

        Return Nothing
    End Function


    ''' <summary>
    ''' Office passes in the IRibbonUI that is used afterwards for every invalidation. The SignedIn
    ''' handler is attached only while the shared field is still empty. Because the lambda reads the
    ''' field when it fires, it always invalidates the most recently loaded ribbon.
    ''' </summary>
    Public Sub Ribbon_Load(ByVal ribbonUI As Microsoft.Office.Core.IRibbonUI)
        ' A sign-in reads the menu preferences, so it refreshes the ribbon as Refresh does.
        If ribbon Is Nothing Then AddHandler OfficeCore.SignedIn, Sub() ribbon.Invalidate()
        ribbon = ribbonUI
        ' Restores the search entity that was persisted last. Documents is passed as the argument
        ' here and in every other use of this setting.
        Globals.CalvetroAddin._selectedSearchEntity = OfficeCore.Setting.MSOutlook.LastUsedSearchEntity(SearchEntity.Documents)
        ' A freshly loaded ribbon starts with no remembered toggle state, so GetPressed falls back
        ' to the configured default.
        saveatsend_isDirty = False
    End Sub

#End Region

    ''' <summary>
    ''' Shows the save dialog when the user presses in the "slim ribbon"
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Public Sub MailSaveRibbonSplitButton_btn_Click(ByVal control As IRibbonControl)
        ' Resolves the UI helper type from its name at run time and asks the document controller
        ' for a quick save. The same pattern, with a different save method, is used for Save As
        ' and View.
        DocumentController.Current.SaveDocument(Type.GetType(OutlookUIHelper.GetTypeName()), SaveMethod.QuickSave, True)
    End Sub

    ''' <summary>
    ''' Adds an attachment in the "slim ribbon"
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Public Sub NewMailAttachmentRibbonButton_Click(ByVal control As IRibbonControl)
        ' Works on the active inspector's current item, so this button is meaningful only from a
        ' compose window where an inspector is open.
        OutlookDocumentHelper.AddAttachment(New OutlookUIHelper, Globals.CalvetroAddin.Application.ActiveInspector.CurrentItem)
    End Sub

    ''' <summary>
    ''' Shows the save dialog when the user presses in the "slim ribbon"
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Public Sub MailSaveAsRibbonButton_Click(ByVal control As IRibbonControl)
        DocumentController.Current.SaveDocument(Type.GetType(OutlookUIHelper.GetTypeName()), SaveMethod.SaveAs, True)
    End Sub

    ''' <summary>
    ''' Shows the save dialog when the user presses in the "slim ribbon"
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Public Sub MailViewRibbonToggleButton_Click(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        ' The toggle's pressed value is ignored. Every click opens the view for the current item.
        DocumentController.Current.ViewDocument(Type.GetType(OutlookUIHelper.GetTypeName()))
    End Sub

    ''' <summary>
    ''' Returns a new Bitmap copy of the named resource image on every call. Unknown control IDs get
    ''' Nothing, which leaves the control without a custom image.
    ''' </summary>
    Public Function GetImage(ByVal control As IRibbonControl) As System.Drawing.Bitmap
        Select Case control.Id
            Case "GALNENIXNavRibbonBack"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Back_32"))
            Case "GALNENIXNavRibbonForward"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Forward_32"))
            Case "GALNENIXNavRibbonLastVisitedMenu"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Last_visited_menu_Large"))
            Case "GALNENIXHomepageRibbon"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Home_32"))
            Case "GALNENIXWorkflowRibbon"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Workflow_32"))
            Case "GALNENIXMyWorkRibbon"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("My_work_32"))
            ' "MailSaveRibbonSplitButton_btn" also appears in a later case. Select Case stops at
            ' the first match, so this branch wins; both branches return the same image.
            Case "GALNENIXMailSaveRibbon_btn", _
                 "MailSaveRibbonSplitButton__btn", "HomeMailSaveRibbon_btn", _
                 "MailSaveRibbonSplitButton_btn"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("QuickSave_Large"))
            Case "GALNENIXCreateRibbon"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Create_32"))
            Case "GALNENIXReportsRibbon"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Reports_32"))
            Case "GALNENIXMailQuickSaveRibbon", "GALNENIXMailSaveAsRibbon", _
                 "MailQuickSaveRibbonButton", "MailSaveAsRibbonButton", _
                 "HomeMailQuickSaveRibbon", "HomeMailSaveAsRibbon"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("QuickSave"))
            Case "GALNENIXMailViewRibbon", "MailViewRibbonToggleButton", "HomeMailViewRibbon"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("View_Large"))
            Case "contextmenuEmailView"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("View"))
            Case "GALNENIXMeRibbon"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Resource_Me_32"))
            Case "GALNENIXActionsGroupOptions"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Options_32"))
            Case "GALNENIXActionsGroupDownloadContact"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Download_contacts_32"))
            Case "GALNENIXActionsGroupOptionsEditSaveSettings"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Customize"))
            Case "GALNENIXActionsGroupOptionsUpdateSettings"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Preference"))
            Case "GALNENIXActionsGroupOptionsHelp"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Help"))
            Case "NewMailSaveOnSendRibbonToggleButton", "MailSaveRibbonSplitButton_btn"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("QuickSave_Large"))
            Case "NewMailAttachmentRibbonButton"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Attachment_Large"))
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' The context-menu controls pass an untyped control, so id is read late-bound. The result is
    ''' an IPictureDisp, the format the context-menu callback expects.
    ''' </summary>
    Public Function GetImageContextMenu(ByVal control As Object) As stdole.IPictureDisp

        Dim cid As Object = control.id

        If cid = "FolderSetting" Then
            Return OfficeCore.GetImageForIcon("FolderSetting")
        ElseIf (cid = "contextmenuEmailSave" OrElse cid = "contextmenuEmailSave_multiple" OrElse cid = "contextmenuEmailSaveAs" OrElse cid = "contextmenuEmailSaveAs_multiple") Then
            Return OfficeCore.GetImageForIcon("QuickSave")
        ElseIf (cid = "contextmenuEmailView" OrElse cid = "contextmenuEmailView_multiple") Then
            Return OfficeCore.GetImageForIcon("View")
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Maps each control ID to display text. Most entries come from the term lookup, with an
    ''' English fallback string given next to a numeric term ID. Unlisted IDs return Nothing.
    ''' </summary>
    Public Function GetLabel(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Dim majorversion As Integer

        Select Case control.Id
            Case "TabSynergy"
                majorversion = OfficeCore.GetOfficeApplicationMajorVersion(Globals.CalvetroAddin.Application.Version)
                ' Only a major version of exactly 15 gets the all-caps tab name. For example,
                ' version 14 and version 16 both get "Synergy".
                If majorversion = 15 Then
                    Return "SYNERGY"
                Else
                    Return "Synergy"
                End If
            Case "GALNENIXNavRibbonBack"
                Return OfficeCore.Term.String(8365, "Back")
            Case "GALNENIXNavRibbonForward"
                Return OfficeCore.Term.String(29499, "Forward")
            Case "GALNENIXNavRibbonLastVisitedMenu"
                Return OfficeCore.Term.String(37460, "Last visited menu")
            Case "GALNENIXHomepageRibbon"
                Return OfficeCore.Term.String(36995, "Home")
            Case "GALNENIXWorkflowRibbon"
                Return OfficeCore.Term.String(224, "Workflow")
            Case "GALNENIXMyWorkRibbon"
                Return OfficeCore.Term.String(35430, "My Work")
            Case "GALNENIXSearchTypeRibbon"
                ' The search-type dropdown shows the chosen entity, so its label is recomputed
                ' each time Office invalidates that control.
                Return GetSelectedSearchEntityLabel()
            Case "GALNENIXMailSaveRibbon_btn", "MailSaveRibbonSplitButton__btn", _
                 "MailSaveRibbonSplitButton_btn"
                Return OfficeCore.Term.String(24522, "Save")
            Case "contextmenuEmailSave", "contextmenuEmailSave_multiple"
                Return String.Concat(OfficeCore.Term.String(23143, "Calvetro"), ": ", OfficeCore.Term.String(24522, "Save"))
            Case "GALNENIXCreateRibbon"
                Return OfficeCore.Term.String(20180, "Create")
            Case "GALNENIXReportsRibbon"
                Return OfficeCore.Term.String(211, "Reports")
            Case "GALNENIXMailQuickSaveRibbon", "MailQuickSaveRibbonButton", _
                 "HomeMailSaveRibbon_btn", "HomeMailQuickSaveRibbon"
                Return OfficeCore.Term.String(24522, "Save")
            Case "GALNENIXMailSaveAsRibbon", "MailSaveAsRibbonButton", "HomeMailSaveAsRibbon"
                Return OfficeCore.Term.String(9879, "Save as")
            Case "contextmenuEmailSaveAs", "contextmenuEmailSaveAs_multiple"
                Return String.Concat(OfficeCore.Term.String(23143, "Calvetro"), ": ", OfficeCore.Term.String(9879, "Save as"))
            Case "GALNENIXMailViewRibbon", "MailViewRibbonToggleButton", "HomeMailViewRibbon"
                Return OfficeCore.Term.String(33, "View")
            Case "contextmenuEmailView", "contextmenuEmailView_multiple"
                Return String.Concat(OfficeCore.Term.String(23143, "Calvetro"), ": ", OfficeCore.Term.String(33, "View"))
            Case "GALNENIXMeRibbon"
                Return OfficeCore.Term.String(808, "Me")
            Case "GALNENIXActionsGroupOptions"
                Return OfficeCore.Term.String(38529, "More")
            Case "GALNENIXActionsGroupDownloadContact"
                Return OfficeCore.Term.String(14214, "Download contacts")
            Case "GALNENIXActionsGroupOptionsEditMenu"
                Return OfficeCore.Term.String(37463, "Edit menu")
            Case "GALNENIXActionsGroupOptionsEditSaveSettings"
                Return OfficeCore.Term.String(37464, "Edit save settings")
            Case "GALNENIXActionsGroupOptionsFolderSettingOverview"
                Return OfficeCore.Term.String(39519, "Folder autosave")
            Case "GALNENIXActionsGroupOptionsWebsite"
                Return OfficeCore.Term.String(24646, "Web address")
            Case "GALNENIXActionsGroupOptionsUpdateSettings"
                Return OfficeCore.Term.String(8746, "Refresh")
            Case "GALNENIXActionsGroupOptionsHelp"
                Return OfficeCore.Term.String(6836, "Help")
            Case "GALNENIXSearchGroup"
                Return OfficeCore.Term.String(22924, "Find")
            Case "FolderSetting"
                Return OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise")
            Case "NewMailSaveOnSendRibbonToggleButton"
                Return OfficeCore.Term.String(36648, "Save at send")
            Case "NewMailAttachmentRibbonButton"
                Return OfficeCore.Term.String(37, "Attachment")
            Case "GALNENIXNavigationGroup"
                Return OfficeCore.Term.String(37459, "Navigation")
            Case "GALNENIXMenuGroup"
                Return OfficeCore.Term.String(16514, "Menu")
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' Gives screen tips for a subset of the controls that have labels. Every other ID returns
    ''' Nothing, and Office then shows no screen tip.
    ''' </summary>
    Public Function GetScreenTip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Select Case control.Id
            Case "GALNENIXNavRibbonBack"
                Return OfficeCore.Term.String(8179, "Go to previous page")
            Case "GALNENIXNavRibbonForward"
                Return OfficeCore.Term.String(8177, "Go to next page")
            Case "GALNENIXNavRibbonLastVisitedMenu"
                Return OfficeCore.Term.String(37480, "Directly go to the last menu you visited with Synergy Office Integration")
            Case "GALNENIXHomepageRibbon"
                Return OfficeCore.Term.String(35830, "Homepage in Calvetro Synergy Enterprise")
            Case "GALNENIXWorkflowRibbon"
                Return OfficeCore.Term.String(37592, "My workflow in Calvetro Synergy Enterprise")
            Case "GALNENIXMyWorkRibbon"
                Return OfficeCore.Term.String(35841, "My work in Calvetro Synergy Enterprise")
            Case "GALNENIXCreateRibbon"
                Return OfficeCore.Term.String(35842, "Create in Calvetro Synergy Enterprise")
            Case "GALNENIXReportsRibbon"
                Return OfficeCore.Term.String(35843, "Reports in Calvetro Synergy Enterprise")
            Case "contextmenuEmailSaveAs"
                Return String.Concat(OfficeCore.Term.String(23143, "Calvetro"), ": ", OfficeCore.Term.String(9879, "Save as"))
            Case "contextmenuEmailView"
                Return String.Concat(OfficeCore.Term.String(23143, "Calvetro"), ": ", OfficeCore.Term.String(33, "View"))
            Case "GALNENIXMeRibbon"
                Return OfficeCore.Term.String(35838, "Me in Calvetro Synergy Enterprise")
            Case "GALNENIXActionsGroupOptions"
                Return OfficeCore.Term.String(37482, "Change your Synergy ribbon, define your default save settings or get help")
            Case "GALNENIXActionsGroupDownloadContact"
                Return OfficeCore.Term.String(37481, "Download Synergy contact person and/or resources into your Outlook contacts")
            Case "GALNENIXSearchTypeRibbon"
                Return OfficeCore.Term.String(35847, "Search in Calvetro Synergy Enterprise")
            Case "GALNENIXSearchBox"
                Return OfficeCore.Term.String(35828, "Search box")
            Case "GALNENIXSearchGo"
                Return OfficeCore.Term.String(37462, "GO")
            Case "GALNENIXMailSaveRibbon", "MailSaveRibbonSplitButton_btn"
                Return OfficeCore.Term.String(24522, "Save")
            Case "GALNENIXMailViewRibbon", "MailViewRibbonToggleButton", "HomeMailViewRibbon"
                Return OfficeCore.Term.String(33, "View")
            Case "NewMailSaveOnSendRibbonToggleButton"
                Return OfficeCore.Term.String(36648, "Save at send")
            Case "NewMailAttachmentRibbonButton"
                Return OfficeCore.Term.String(37, "Attachment")
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Gives longer super tips only for the save, view, save-at-send and attachment controls.
    ''' </summary>
    Public Function GetSuperTip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Select Case control.Id
            Case "MailSaveRibbonSplitButton_btn", "MailItemGALNENIXAddInRibbonGroup", "MailSaveRibbonSplitButton"
                Return OfficeCore.Term.String(35987, "Save to Calvetro Synergy Enterprise")
            Case "MailViewRibbonToggleButton", "HomeMailViewRibbon", "GALNENIXMailViewRibbon"
                Return OfficeCore.Term.String(35845, "View the selected item in Calvetro Synergy Enterprise")
            Case "GALNENIXMailSaveRibbon_btn", "GALNENIXMailSaveRibbon", _
                 "HomeMailSaveRibbon", "HomeMailSaveRibbon_btn"
                Return OfficeCore.Term.String(35844, "Save selected item to Calvetro Synergy Enterprise")
            Case "NewMailSaveOnSendRibbonToggleButton"
                Return OfficeCore.Term.String(36929, "Show save dialog when I send this email.")
            Case "NewMailAttachmentRibbonButton"
                Return OfficeCore.Term.String(40715, "Attach Synergy document attachments")
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Any ID not listed falls off the end and returns the Boolean default, False, so an unlisted
    ''' control that uses this callback is disabled.
    ''' </summary>
    Public Function GetEnabled(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Select Case control.Id
            Case "GALNENIXMailSaveRibbon", "HomeMailSaveRibbon"
                ' Save is enabled only after an explorer selection event, and only if the
                ' selection check returns True for this control ID.
                Return (eventAction = EventActions.ExplorerSelectionChange AndAlso Event_Explorer_SelectionChange(control.Id))
            Case "GALNENIXMailViewRibbon", "HomeMailViewRibbon"
                ' The helper's result is negated for View. For example, with 12 items selected the
                ' helper returns True for a view ID, so View ends up disabled just as Save does.
                ' With nothing selected, Save is enabled and View is disabled.
                Return (eventAction = EventActions.ExplorerSelectionChange AndAlso Not Event_Explorer_SelectionChange(control.Id))
            Case "MailSaveRibbonSplitButton", "MailViewRibbonToggleButton"
                ' Inspector buttons ignore eventAction and always re-check the active inspector.
                Return Event_Inspector_Activate(control.Id)
            Case "contextmenuEmailSave", "contextmenuEmailSave_multiple", "contextmenuEmailSaveAs", "contextmenuEmailSaveAs_multiple", "contextmenuEmailView", "contextmenuEmailView_multiple"
                ' Context-menu items are enabled only in the explorer state. After an inspector
                ' activation they stay disabled until the next selection change.
                If eventAction = EventActions.ExplorerSelectionChange Then
                    Return ContextSave_Explorer_SelectionChange(control.Id)
                Else
                    Return False
                End If
        End Select

    End Function

    Public Function GetText(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Select Case control.Id
            Case "GALNENIXSearchBox"
                ' An empty or Nothing text shows a placeholder with two trailing spaces. The
                ' placeholder is an ordinary text value, not a watermark.
                If Not String.IsNullOrEmpty(searchBoxText) Then
                    Return searchBoxText
                Else
                    Return String.Concat(OfficeCore.Term.String(37461, "Search by keywords or code"), "  ")
                End If
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' Office asks for the item count before it asks for any item label or image, so this is where
    ''' the position-indexed arrays are rebuilt. Each dynamic menu reloads its preferences fresh,
    ''' keeps only recognised codes, and returns how many were kept. Unknown control IDs return 0.
    ''' </summary>
    Public Function GetItemCount(ByVal control As Microsoft.Office.Core.IRibbonControl) As Integer

        Select Case control.Id
            Case "GALNENIXMyWorkRibbon"
                ' Both My Work lists are reloaded on every count request, so preference changes
                ' show up the next time the menu is invalidated.
                buttonsPreference = Globals.CalvetroAddin.GetPreference(True)
                searchLinksPreference = Globals.CalvetroAddin.GetLowerPreference(True)

                ' When both lists are Nothing the method returns 0, and allPreferences keeps its
                ' previous contents. Office does not request items for an empty menu.
                If buttonsPreference Is Nothing AndAlso searchLinksPreference Is Nothing Then
                    Return 0
                End If

                Dim totalCount As Integer
                Dim count As Integer

                If Not buttonsPreference Is Nothing Then
                    totalCount += buttonsPreference.Length
                End If

                If Not searchLinksPreference Is Nothing Then
                    totalCount += searchLinksPreference.Length
                End If

                ' Sized for every raw entry. ReDim with an upper bound of -1 produces an empty
                ' array when the total is zero.
                ReDim allPreferences(totalCount - 1)
                ReDim preferencesType(totalCount - 1)

                totalCount = 0

                ' Select Case compares the text entries with numeric cases, so each entry is
                ' converted to a number for this filter. The later lookups, however, compare the
                ' stored text with "1", "2" and so on.
                If Not (buttonsPreference Is Nothing) AndAlso buttonsPreference.Length > 0 Then
                    For i As Integer = 0 To UBound(buttonsPreference)
                        Dim enable As Boolean = False

                        ' Button code 9 has no case and is dropped. The accepted button codes are
                        ' 1–8 and 10–15.
                        Select Case buttonsPreference(i)
                            Case 1
                                enable = True 'Homepage till Last visited
                            Case 2
                                enable = True
                            Case 3
                                enable = True
                            Case 4
                                enable = True
                            Case 5
                                enable = True
                            Case 6
                                enable = True
                            Case 7
                                enable = True
                            Case 8
                                enable = True
                            Case 10
                                enable = True
                            Case 11
                                enable = True
                            Case 12
                                enable = True
                            Case 13
                                enable = True
                            Case 14
                                enable = True
                            Case 15
                                enable = True
                        End Select

                        ' Accepted entries are packed to the front, so an item's position in the
                        ' menu equals its position in allPreferences and preferencesType.
                        If enable Then
                            allPreferences(totalCount) = buttonsPreference(i)
                            preferencesType(totalCount) = PreferecenType.Button
                            totalCount += 1
                            count += 1
                        End If
                    Next
                End If


                If Not (searchLinksPreference Is Nothing) AndAlso searchLinksPreference.Length > 0 Then
                    For i As Integer = 0 To UBound(searchLinksPreference)
                        Dim enable As Boolean = False

                        Select Case searchLinksPreference(i)
                            Case 1
                                enable = True
                            Case 2
                                enable = True
                            Case 3
                                enable = True
                            Case 4
                                enable = True
                            Case 5
                                enable = True
                            Case 6
                                enable = True
                            Case 7
                                enable = True
                            Case 8
                                enable = True
                            Case 9
                                enable = True
                            Case 10
                                enable = True
                        End Select

                        If enable Then
                            allPreferences(totalCount) = searchLinksPreference(i)
                            preferencesType(totalCount) = PreferecenType.SearchLink
                            totalCount += 1
                            count += 1
                        End If
                    Next
                End If

                ' Trims the merged list to the accepted entries. For example, buttons "1","9","12"
                ' with link "3" give allPreferences "1","12","3", types Button, Button,
                ' SearchLink, and a return value of 3.
                ReDim Preserve allPreferences(count - 1)
                Return count
            Case "GALNENIXCreateRibbon"
                ' Create-menu codes 1–10 are accepted and anything else is skipped. The filtered
                ' array is trimmed so it matches the returned count.
                createPreferences = Globals.CalvetroAddin.GetCreatePreference(True)

                If Not createPreferences Is Nothing AndAlso createPreferences.Length > 0 Then
                    Dim totalCount As Integer
                    Dim count As Integer

                    totalCount = createPreferences.Length
                    count = 0
                    ReDim allCreatePreferences(totalCount - 1)

                    For i As Integer = 0 To UBound(createPreferences)
                        Dim enable As Boolean = False

                        Select Case createPreferences(i)
                            Case 1
                                enable = True 'Resource
                            Case 2
                                enable = True
                            Case 3
                                enable = True
                            Case 4
                                enable = True
                            Case 5
                                enable = True
                            Case 6
                                enable = True
                            Case 7
                                enable = True
                            Case 8
                                enable = True
                            Case 9
                                enable = True
                            Case 10
                                enable = True 'Quotation
                        End Select
                        If enable Then
                            allCreatePreferences(count) = createPreferences(i)
                            count += 1
                        End If
                    Next

                    ' When nothing is accepted, count - 1 is -1, which leaves an empty array and
                    ' returns 0.
                    ReDim Preserve allCreatePreferences(count - 1)
                    Return count
                Else
                    Return 0
                End If
            Case "GALNENIXReportsRibbon"
                ' Reports-menu codes 1–12 are accepted. The result is packed and trimmed the same
                ' way as the create menu.
                modulesPreference = Globals.CalvetroAddin.GetMenuModulesPreference(True)

                If Not modulesPreference Is Nothing AndAlso modulesPreference.Length > 0 Then
                    Dim totalCount As Integer
                    Dim count As Integer

                    totalCount = modulesPreference.Length
                    count = 0
                    ReDim allModulesPreference(totalCount - 1)

                    For i As Integer = 0 To UBound(modulesPreference)
                        Dim enable As Boolean = False
                        Select Case modulesPreference(i)
                            Case 1
                                enable = True 'Document
                            Case 2
                                enable = True
                            Case 3
                                enable = True
                            Case 4
                                enable = True
                            Case 5
                                enable = True
                            Case 6
                                enable = True
                            Case 7
                                enable = True
                            Case 8
                                enable = True
                            Case 9
                                enable = True
                            Case 10
                                enable = True
                            Case 11
                                enable = True
                            Case 12
                                enable = True 'Marketing
                        End Select
                        If enable Then
                            allModulesPreference(count) = modulesPreference(i)
                            count += 1
                        End If
                    Next

                    ReDim Preserve allModulesPreference(count - 1)
                    Return count
                Else
                    Return 0
                End If
            Case "GALNENIXSearchTypeRibbon"
                ' The same reload is also done by the search-label fallback when searchPreferences
                ' is still Nothing.
                searchPreferences = Globals.CalvetroAddin.GetSearchPreference(True)

                If Not searchPreferences Is Nothing AndAlso searchPreferences.Length > 0 Then
                    Dim totalCount As Integer
                    Dim count As Integer

                    totalCount = searchPreferences.Length
                    count = 0
                    ' Search type codes 1–10 are kept. GALNENIXSearchTypeRibbon_Click and
                    ' FirstSearchItem read this filtered list by position.
                    ReDim allSearchPreferences(totalCount - 1)

                    For i As Integer = 0 To UBound(searchPreferences)
                        Dim enable As Boolean = False
                        Select Case searchPreferences(i)
                            Case 1
                                enable = True 'People
                            Case 2
                                enable = True
                            Case 3
                                enable = True
                            Case 4
                                enable = True
                            Case 5
                                enable = True
                            Case 6
                                enable = True
                            Case 7
                                enable = True
                            Case 8
                                enable = True
                            Case 9
                                enable = True
                            Case 10
                                enable = True 'Quotations
                        End Select
                        If enable Then
                            allSearchPreferences(count) = searchPreferences(i)
                            count += 1
                        End If
                    Next

                    ReDim Preserve allSearchPreferences(count - 1)
                    Return count
                Else
                    Return 0
                End If
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Delegates by control ID to the label helper for that menu. Each helper indexes the array
    ''' that GetItemCount filled, so the index has to be below the count returned for the same
    ''' control.
    ''' </summary>
    Public Function GetItemLabel(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal index As Integer) As String
        Select Case control.Id
            Case "GALNENIXMyWorkRibbon"
                Return GetMyWorkItemLabel(index)
            Case "GALNENIXCreateRibbon"
                Return GetCreateItemLabel(index)
            Case "GALNENIXReportsRibbon"
                Return GetReportItemLabel(index)
            Case "GALNENIXSearchTypeRibbon"
                Return GetSearchTypeLabel(index)
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' Only the My Work menu supplies item images. Every other dynamic menu gets Nothing.
    ''' </summary>
    Public Function GetItemImage(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal index As Integer) As System.Drawing.Bitmap
        Select Case control.Id
            Case "GALNENIXMyWorkRibbon"
                Return GetMyWorkItemImage(index)
        End Select

        Return Nothing
    End Function

    Public Sub GALNENIXNavRibbonBack_Click(ByVal control As IRibbonControl)
        ' Runs Outlook's built-in back command on the active explorer. The forward button uses the
        ' matching built-in command.
        Globals.CalvetroAddin.Application.ActiveExplorer.CommandBars.ExecuteMso("NavBack")
    End Sub

    Public Sub GALNENIXNavRibbonForward_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.Application.ActiveExplorer.CommandBars.ExecuteMso("NavForward")
    End Sub

    Public Sub GALNENIXHomepageRibbon_Click(ByVal control As IRibbonControl)
        ' Navigation goes through the add-in using a server-relative page path. The empty second
        ' argument is passed the same way by every navigation call here.
        Globals.CalvetroAddin.NavigateUrlCustomFolder("/Home.aspx", "")
    End Sub

    Public Sub GALNENIXWorkflowRibbon_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.NavigateUrlCustomFolder("/WflRequests.aspx", "")
    End Sub

    Public Sub GALNENIXMyWorkRibbon_Click(ByVal control As IRibbonControl, ByVal selectedId As String, ByVal selectedIndex As Integer)
        ' Office passes the position of the chosen item. MyWorkItemClick resolves that position
        ' through allPreferences and preferencesType.
        MyWorkItemClick(selectedIndex)
    End Sub

    Public Sub GALNENIXCreateRibbon_Click(ByVal control As IRibbonControl, ByVal selectedId As String, ByVal selectedINdex As Integer)
        CreateItemClick(selectedINdex)
    End Sub

    Public Sub GALNENIXReportsRibbon_Click(ByVal control As IRibbonControl, ByVal selectedId As String, ByVal selectedIndex As Integer)
        ReportItemClick(selectedIndex)
    End Sub

    Public Sub GALNENIXMeRibbon_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.NavigateUrlCustomFolder("/HRMResourceCard.aspx", "")
    End Sub

    Public Sub GALNENIXActionsGroupDownloadContact_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.ImportContactsClick(Nothing, False)
    End Sub

    Public Sub GALNENIXActionsGroupOptionsEditMenu_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.PreferencesMenuClick(Nothing, False)
    End Sub

    Public Sub GALNENIXActionsGroupOptionsEditSaveSettings_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.PreferencesSaveOptionsClick()
    End Sub

    Public Sub GALNENIXActionsGroupOptionsFolderSettingOverview_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.ShowFolderSettingOverviewForm()
    End Sub

    Public Sub GALNENIXActionsGroupOptionsWebsite_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.ShowWebAddress()
    End Sub

    Public Sub GALNENIXActionsGroupOptionsUpdateSettings_Click(ByVal control As IRibbonControl)
        ' Marks the whole ribbon for refresh and then runs the add-in's settings refresh.
        ribbon.Invalidate()
        Globals.CalvetroAddin.UpdateSettingsMenuClick(Nothing, False)
    End Sub

    Public Sub GALNENIXActionsGroupOptionsHelp_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.HelpMenuClick(Nothing, False)
    End Sub

    Public Sub GALNENIXSearchTypeRibbon_Click(ByVal control As IRibbonControl, ByVal selectedId As String, ByVal selectedIndex As Integer)
        ' selectedIndex is a position in the filtered list. For example, with raw preferences
        ' "6","12","1", the filtered list is "6","1", and picking index 1 selects Resources, which
        ' is labelled "People". Codes outside 1–10 leave the entity unchanged.
        Select Case allSearchPreferences(selectedIndex)
            Case "1"
                selectedSearchEntity = SearchEntity.Resources
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Resources
            Case "2"
                selectedSearchEntity = SearchEntity.Accounts
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Accounts
            Case "3"
                selectedSearchEntity = SearchEntity.Requests
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Requests
            Case "4"
                selectedSearchEntity = SearchEntity.Items
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Items
            Case "5"
                selectedSearchEntity = SearchEntity.Projects
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Projects
            Case "6"
                selectedSearchEntity = SearchEntity.Documents
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Documents
            Case "7"
                selectedSearchEntity = SearchEntity.Assets
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Assets
            Case "8"
                selectedSearchEntity = SearchEntity.Invoices
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Invoices
            Case "9"
                selectedSearchEntity = SearchEntity.Opportunities
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Opportunities
            Case "10"
                selectedSearchEntity = SearchEntity.Quotations
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Quotations
        End Select

        ' Invalidating the dropdown makes Office call GetLabel again, so its caption follows the
        ' new entity. The choice is persisted only when a search runs.
        ribbon.InvalidateControl("GALNENIXSearchTypeRibbon")
    End Sub

    Public Sub GALNENIXSearchBox_onChange(ByVal control As IRibbonControl, ByVal text As String)
        ' Stores the text first, so that GetText and the Go button use what was just typed.
        searchBoxText = text

        ' Entering text in the box runs the search straight away with the current entity.
        Globals.CalvetroAddin.GetSynergySearchTextRibbon(searchBoxText)

        ' Persists the current entity as the last used search type, through the same setting that
        ' Ribbon_Load and LastUsedSearchEntityLabel read.
        OfficeCore.Setting.MSOutlook.LastUsedSearchEntity( _
               SearchEntity.Documents) = Globals.CalvetroAddin._selectedSearchEntity

        ' Invalidating the box makes Office re-read GetText, which now returns the stored text
        ' instead of the placeholder.
        ribbon.InvalidateControl("GALNENIXSearchBox")
    End Sub

    Public Sub GALNENIXSearchGo_Click(ByVal control As IRibbonControl)
        ' Searches again with the text stored by the last change event. If nothing was typed,
        ' searchBoxText is still Nothing.
        Globals.CalvetroAddin.GetSynergySearchTextRibbon(searchBoxText)

        OfficeCore.Setting.MSOutlook.LastUsedSearchEntity( _
               SearchEntity.Documents) = Globals.CalvetroAddin._selectedSearchEntity
    End Sub

    Public Sub GALNENIXMailSaveRibbon_btn_Click(ByVal control As IRibbonControl)
        ' The explorer save, save-as and view buttons delegate to the add-in's menu handlers with
        ' no source object.
        Globals.CalvetroAddin.QuickSaveClick(Nothing, False)
    End Sub
    Public Sub GALNENIXMailSaveAsRibbon_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.SaveAsClick(Nothing, False)
    End Sub
    Public Sub GALNENIXMailViewRibbon_Click(ByVal control As IRibbonControl)
        Globals.CalvetroAddin.ViewClick(Nothing, False)
    End Sub

    ''' <summary>
    ''' Opens the per-folder autosave dialog for the folder whose context menu was used, identified
    ''' by its EntryID.
    ''' </summary>
    Public Sub FolderSetting_Click(ByVal control As IRibbonControl)
        Dim app As Microsoft.Office.Interop.Outlook.Application = Globals.CalvetroAddin.Application

        ' Prepares the folder manager before this handler uses FolderManager.Instance.
        FolderManager.Initialize()

        Dim formFolderSetting As New frmFolderSetting(control.Context.EntryID)
        ' Nothing is written unless the form loaded and the user confirmed with OK. Cancelling, or
        ' a failed load, leaves the folder's settings untouched.
        If (formFolderSetting.LoadSuccessful AndAlso formFolderSetting.ShowDialog = DialogResult.OK) Then
            ' The autosave flag and the document data are both keyed by the folder's EntryID and
            ' saved to both setting files before the folder wrapper is attached.
            FolderManager.Instance.Setting(control.Context.EntryID) = formFolderSetting.checkFieldSaveMails.Checked

            FolderManager.Instance.Setting.Data(control.Context.EntryID) = formFolderSetting.docData
            FolderManager.Instance.Setting.Save(SettingFiles.Both)

            ' Attaches a wrapper to the live folder object looked up from the same EntryID.
            FolderManager.Instance.AttachFolderWrapper(app.Session.GetFolderFromID(control.Context.EntryID))
        End If
        formFolderSetting = Nothing
    End Sub

    ''' <summary>
    ''' Office passes the toggle's new state. It is applied to the wrapped inspector's mail manager
    ''' and remembered for GetPressed.
    ''' </summary>
    Public Sub NewMailSaveOnSendRibbonToggleButton_Click(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        _inspector = Globals.CalvetroAddin.FindWrappedInspector(Globals.CalvetroAddin.Application.ActiveInspector)
        ' When the active inspector has no wrapper, the method returns before the dirty flag is
        ' set, so GetPressed keeps using the configured default.
        If (_inspector Is Nothing) Then
            Return
        End If
        ' Sets SaveOnSend on the mail manager of the wrapped active inspector.
        _inspector.MailManager.SaveOnSend = pressed

        'we need to take these codes to assign the activation state in Toggle button in 2007
        saveatsend_isDirty = True
        'putting the ToggleButton activation state in to variable
        saveatsend_Pressed = pressed
    End Sub

    ''' <summary>
    ''' Visibility for several controls depends on preferences, license type or folder context. Any
    ''' ID that is not listed returns 0, which converts to False and hides the control.
    ''' </summary>
    Function GetVisible(ByVal control As IRibbonControl) As Boolean

        Select Case control.Id
            Case "FolderSetting"
                Return FolderSettingVisible(control)
            Case "GALNENIXMyWorkRibbon"
                Return GALNENIXMyWorkRibbonVisible()
            Case "GALNENIXCreateRibbon"
                Return GALNENIXCreateRibbonVisible()
            Case "GALNENIXReportsRibbon"
                Return GALNENIXReportsRibbonVisible()
            Case "GALNENIXActionsGroupDownloadContact"
                ' License type 1 hides contact download and menu editing; GALNENIXReportsRibbonVisible
                ' hides Reports for it too.
                Return Not (OfficeCore.Resource.UserLicenseType = 1)
            ' The edit-menu option is hidden under the same license-type check as contact
            ' download.
            Case "GALNENIXActionsGroupOptionsEditMenu"
                Return Not (OfficeCore.Resource.UserLicenseType = 1)
            Case "GALNENIXActionsGroupOptionsWebsite"
                ' The web-address option is hidden when the roaming-profile setting is on.
                Return Not (OfficeCore.Setting.UseRoamingProfile)
        End Select

        Return 0
    End Function

    ''' <summary>
    ''' Office asks for the toggle's state whenever the toggle is invalidated, for example on
    ''' inspector activation. Every other ID returns 0, which converts to False.
    ''' </summary>
    Function GetPressed(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean

        'If saveatsend_isDirty this indicates that perhaps you have already clicked the togglebutton
        Select Case control.Id
            Case "NewMailSaveOnSendRibbonToggleButton"
                ' Because the flag is shared, a click in one compose window decides the state
                ' Office is given for later windows until Ribbon_Load clears it.
                If (saveatsend_isDirty) Then
                    ' Return true or false depending on value of saveatsend_Pressed 
                    Return saveatsend_Pressed
                Else
                    If OfficeCore.Setting.MSOutlook.EmailManagement.AskUserToSaveEmail = 1 Then
                        ' When the setting equals 1, the default is applied through the click
                        ' handler. This turns on SaveOnSend for the inspector and sets the dirty
                        ' flag, so later queries return saveatsend_Pressed, which is now True.
                        NewMailSaveOnSendRibbonToggleButton_Click(control, True)
                        Return True
                    Else
                        Return False
                    End If
                End If
            Case Else
                Return 0
        End Select

    End Function
#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Reports is hidden for license type 1 and when the add-in returns no module preferences.
    ''' Otherwise the menu is shown, even if GetItemCount later filters out every code.
    ''' </summary>
    Private Function GALNENIXReportsRibbonVisible() As Boolean
        If (OfficeCore.Resource.UserLicenseType = 1) Then
            Return False
        End If

        modulesPreference = Globals.CalvetroAddin.GetMenuModulesPreference(True)

        If modulesPreference Is Nothing OrElse modulesPreference.Length <= 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The Create menu is shown whenever any create preference exists, whatever its codes are.
    ''' </summary>
    Private Function GALNENIXCreateRibbonVisible() As Boolean
        createPreferences = Globals.CalvetroAddin.GetCreatePreference(True)

        If createPreferences Is Nothing OrElse createPreferences.Length <= 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' My Work is hidden only when both the button list and the search-link list are Nothing or
    ''' empty. One non-empty list is enough to show it.
    ''' </summary>
    Private Function GALNENIXMyWorkRibbonVisible() As Boolean
        buttonsPreference = Globals.CalvetroAddin.GetPreference(True)
        searchLinksPreference = Globals.CalvetroAddin.GetLowerPreference(True)

        If buttonsPreference Is Nothing OrElse buttonsPreference.Length <= 0 Then
            If searchLinksPreference Is Nothing OrElse searchLinksPreference.Length <= 0 Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Decides whether the folder-setting context item appears. Any exception in the checks hides
    ''' it.
    ''' </summary>
    Private Function FolderSettingVisible(ByVal control As IRibbonControl) As Boolean
        Try
            ' Context is late-bound here and is treated as a folder. Only folders whose default
            ' item type is mail continue.
            If control.Context.DefaultItemType <> OlItemType.olMailItem Then
                Return False
            End If

            Dim inboxFolder As Folder = Globals.CalvetroAddin.Application.Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox)
            Dim inboxStoreID As String = inboxFolder.Store.StoreID

            ' Folders in any store other than the one holding the default Inbox are hidden.
            If control.Context.StoreID <> inboxStoreID Then
                Return False
            End If

            Try
                ' Reads a fixed MAPI property from the folder. A true value shows the item
                ' straight away. A read failure is swallowed, and the check moves on to the
                ' default-folder comparison.
                If control.Context.PropertyAccessor.GetProperty("http://schemas.microsoft.com/mapi/proptag/0x10F4000B") Then
                    Return True
                End If
            Catch ex As System.Exception
                ' no action
            End Try

            ' We didn't find it, sadly, so we'll have to check all default folders.
            For Each val As OlDefaultFolders In [Enum].GetValues(GetType(OlDefaultFolders))
                Dim folderEntryID As String

                ' GetDefaultFolder can throw for a folder kind that does not exist in the session.
                ' Each failure is skipped, so one missing kind does not hide the item.
                Try
                    folderEntryID = Globals.CalvetroAddin.Application.Session.GetDefaultFolder(val).EntryID
                    If Not String.IsNullOrEmpty(folderEntryID) Then
                        ' A folder that is itself one of the default folders is hidden. For
                        ' example, the Inbox matches the Inbox entry, while a user-created
                        ' subfolder matches none and falls through to True.
                        If control.Context.EntryID = folderEntryID Then
                            Return False
                        End If
                    End If
                Catch ex As System.Exception
                    ' ignore
                End Try
            Next

            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the text of an embedded resource. The name is matched against the assembly's
    ''' manifest names without regard to case. Nothing is returned when no name matches.
    ''' </summary>
    Private Shared Function GetResourceText(ByVal resourceName As String) As String
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim resourceNames As String() = asm.GetManifestResourceNames()

        For i As Integer = 0 To resourceNames.Length() - 1
            ' The first case-insensitive match is read in full. The Using block disposes the
            ' reader, and with it the stream, before the text is returned.
            If String.Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                Using resourceReader As StreamReader = New StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If Not resourceReader Is Nothing Then
                        Return resourceReader.ReadToEnd()
                    End If
                End Using
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a merged My Work position to its label. A missing array or entry, and codes outside the
    ''' known set, give Nothing.
    ''' </summary>
    Private Function GetMyWorkItemLabel(ByVal index As Integer) As String
        If allPreferences Is Nothing Then
            Return Nothing
        End If

        If allPreferences(index) Is Nothing Then
            Return Nothing
        End If

        ' The entry's type selects the meaning of its code. Code "3" is Explorer for a button but
        ' My requests for a search link.
        If preferencesType(index) = PreferecenType.Button Then
            Select Case allPreferences(index)
                Case "1"
                    Return OfficeCore.Term.String(22512, "Homepage") 'Homepage
                Case "2"
                    Return OfficeCore.Term.String(35284, "Preferences") 'Preferences
                Case "3"
                    Return OfficeCore.Term.String(838, "Explorer") 'Explorer
                Case "4"
                    Return OfficeCore.Term.String(35338, "My calendar") 'My calendar
                Case "5"
                    Return OfficeCore.Term.String(10285, "My planning") 'My planning
                Case "6"
                    Return OfficeCore.Term.String(32264, "News") 'News
                Case "7"
                    Return OfficeCore.Term.String(20180, "Create") 'Create
                Case "8"
                    Return OfficeCore.Term.String(848, "Favourites") 'Favorites
                Case "10"
                    Return OfficeCore.Term.String(35339, "My workflow") 'My workflow
                Case "11"
                    Return OfficeCore.Term.String(808, "Me") 'Me
                Case "12"
                    Return OfficeCore.Term.String(10703, "History") 'History
                Case "13"
                    Return OfficeCore.Term.String(394, "Recent") 'Recent
                Case "14"
                    Return OfficeCore.Term.String(32489, "Catalog") 'Catalog
                Case "15"
                    Return OfficeCore.Term.String(14664, "Forum") 'Forum
            End Select
        End If

        If preferencesType(index) = PreferecenType.SearchLink Then
            Select Case allPreferences(index)
                Case "1"
                    Return OfficeCore.Term.String(14211, "My people") 'My people
                Case "2"
                    Return OfficeCore.Term.String(35332, "My accounts") 'My accounts
                Case "3"
                    Return OfficeCore.Term.String(35337, "My requests") 'My requests
                Case "4"
                    Return OfficeCore.Term.String(35331, "My items") 'My items
                Case "5"
                    Return OfficeCore.Term.String(10219, "My projects") 'My projects
                Case "6"
                    Return OfficeCore.Term.String(35334, "My documents") 'My documents
                Case "7"
                    Return OfficeCore.Term.String(35333, "My assets") 'My assets
                Case "8"
                    Return OfficeCore.Term.String(35335, "My invoices") 'My invoices
                Case "9"
                    Return OfficeCore.Term.String(35336, "My opportunities") 'My opportunities
                Case "10"
                    Return OfficeCore.Term.String(37348, "My quotations") 'My quotations
            End Select
        End If

        ' Reached for a code that matches no case, such as button "9" or any text not written
        ' exactly as "1", "2" and so on.
        Return Nothing
    End Function

    ''' <summary>
    ''' Every path returns the same "Blank" bitmap, whatever the code or its type. The type array is
    ''' not consulted.
    ''' </summary>
    Private Function GetMyWorkItemImage(ByVal index As Integer) As System.Drawing.Bitmap
        If allPreferences Is Nothing Then
            Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank"))
        End If

        If allPreferences(index) Is Nothing Then
            Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank"))
        End If

        Select Case allPreferences(index)
            Case "1"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'Homepage
            Case "2"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'Preferences
            Case "3"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'Explorer
            Case "4"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My calendar
            Case "5"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My planning
            Case "6"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'News
            Case "7"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'Create
            Case "8"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'Favorites
            Case "10"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My workflow
            Case "11"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'Me
            Case "12"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'History
            Case "13"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'Recent
            Case "14"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'Catalog
            Case "15"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'Forum
            Case "1"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My people
            Case "2"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My accounts
            Case "3"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My requests
            Case "4"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My items
            Case "5"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My projects
            Case "6"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My documents
            Case "7"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My assets
            Case "8"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My invoices
            Case "9"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My opportunities
            Case "10"
                Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank")) 'My quotations
        End Select

        Return New System.Drawing.Bitmap(OfficeCore.GetResourceBitmap("Blank"))
    End Function

    ''' <summary>
    ''' Opens the page for the chosen My Work item. The type tells which mapping applies, and only
    ''' button code "2" runs an add-in action instead of navigating.
    ''' </summary>
    Private Sub MyWorkItemClick(ByVal index As Integer)
        If preferencesType(index) = PreferecenType.Button Then
            Select Case allPreferences(index)
                Case "1"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/Home.aspx", "") 'Homepage
                Case "2"
                    Globals.CalvetroAddin.PreferencesButtonClick(Nothing, False) 'Preferences
                Case "3"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocExplorer.aspx", "") 'Explorer
                Case "4"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/WflCalendar.aspx", "") 'My calendar
                Case "5"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/HRMPersonalPlanning.aspx?View=Year&PlanType=1", "") 'My planning
                Case "6"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocNews.aspx", "") 'News
                Case "7"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/MenuNew.aspx", "") 'Create
                Case "8"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/SysFavorites.aspx", "") 'Favorites
                Case "10"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/WflRequests.aspx", "") 'My workflow
                Case "11"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/HRMResourceCard.aspx", "") 'Me
                Case "12"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/SysReadRecent.aspx?Mode=4", "") 'History
                Case "13"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocList.aspx?Mode=4", "") 'Recent
                Case "14"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/LogCatalogue.aspx", "") 'Catalog
                Case "15"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocForumMain.aspx?ForumAction=1", "") 'Forum
            End Select
        End If

        ' Search-link targets can carry the current resource ID, and for projects also the full
        ' name, concatenated into the query string.
        If preferencesType(index) = PreferecenType.SearchLink Then
            Select Case allPreferences(index)
                Case "1"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/HRMResources.aspx?View=0&Involvement=0", "") 'My people
                Case "2"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMAccounts.aspx", "") 'My accounts
                Case "3"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/WflRequests.aspx?Show=1&View=-2&Source=R", "") 'My requests
                Case "4"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/LogMyItems.aspx?SCAction=1&Involvement=2&Employee=" & OfficeCore.Resource.ResourceID, "") 'My items
                Case "5"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/ProMyProjects.aspx?View=MyProjects&resID=" & OfficeCore.Resource.ResourceID _
                                                               & "&RestrictionTitle=Projects%3a+" & OfficeCore.Resource.FullName _
                                                               & "&SCAction=15", "") 'My projects
                Case "6"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocList.aspx?Source=MyDocuments", "") 'My documents
                Case "7"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/AssAssets.aspx?Resource=" & OfficeCore.Resource.ResourceID, "") 'My assets
                Case "8"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/LogTransactions.aspx?DontUseSettings=1" _
                                                               & "&Refresh=Refresh&PageSize=20&Requests=To+be+invoiced" _
                               & "&Topic=I&MyFlowOnly=on", "") 'My invoices
                Case "9"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMOpportunities.aspx", "") 'My opportunities
                Case "10"
                    Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMQuotations.aspx?Owner=" _
                                                               & OfficeCore.Resource.ResourceID, "") 'My quotations
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the other label helpers: it guards against a missing array or entry and
    ''' returns Nothing for unknown codes.
    ''' </summary>
    Private Function GetCreateItemLabel(ByVal index As Integer) As String
        If allCreatePreferences Is Nothing Then
            Return Nothing
        End If

        If allCreatePreferences(index) Is Nothing Then
            Return Nothing
        End If

        Select Case allCreatePreferences(index)
            Case "1"
                Return OfficeCore.Term.String(12, "Resource") 'Resource
            Case "2"
                Return OfficeCore.Term.String(8, "Account") 'Account
            Case "3"
                Return OfficeCore.Term.String(16, "Request") 'Request
            Case "4"
                Return OfficeCore.Term.String(8702, "Item") 'Item
            Case "5"
                Return OfficeCore.Term.String(8657, "Project") 'Project
            Case "6"
                Return OfficeCore.Term.String(7226, "Document") 'Document
            Case "7"
                Return OfficeCore.Term.String(6562, "Asset") 'Asset
            Case "8"
                Return OfficeCore.Term.String(8693, "Invoice") 'Invoice
            Case "9"
                Return OfficeCore.Term.String(34831, "Opportunity") 'Opportunity
            Case "10"
                Return OfficeCore.Term.String(3819, "Quotation") 'Quotation
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the page for the chosen create item. The index comes from Office and refers to the
    ''' filtered allCreatePreferences.
    ''' </summary>
    Private Sub CreateItemClick(ByVal index As Integer)
        Select Case allCreatePreferences(index)
            Case "1"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/HRMResource.aspx?BCAction=0", "") 'Resource
            Case "2"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMNewAccTypeList.aspx?Action=1", "") 'Account
            Case "3"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/WflRequestTypes.aspx?Action=1&IsNew=1", "") 'Request
            Case "4"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/LogItem.aspx?BCAction=0", "") 'Item
            Case "5"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/ProEdit.aspx?BCAction=0", "") 'Project
            Case "6"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocNewCatTypeList.aspx", "") 'Document
            Case "7"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/AssAsset.aspx?BCAction=0", "") 'Asset
            Case "8"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/FinEntry.aspx?BCAction=0", "") 'Invoice
            Case "9"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMOpportunityMaint.aspx?BCAction=0", "") 'Opportunity
            Case "10"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMQuotationMaint.aspx?BCAction=0", "") 'Quotation
        End Select
    End Sub

    ''' <summary>
    ''' A code outside 1–12 matches no case and returns Nothing, the function's default.
    ''' </summary>
    Private Function GetReportItemLabel(ByVal index As Integer) As String
        If allModulesPreference Is Nothing Then
            Return Nothing
        End If

        If allModulesPreference(index) Is Nothing Then
            Return Nothing
        End If

        Select Case allModulesPreference(index)
            Case "1"
                Return OfficeCore.Term.String(8550, "Documents") 'Document
            Case "2"
                Return OfficeCore.Term.String(32656, "HRM") 'HRM
            Case "3"
                Return OfficeCore.Term.String(3426, "Financial") 'Financial
            Case "4"
                Return OfficeCore.Term.String(19646, "Logistics") 'Logistics
            Case "5"
                Return OfficeCore.Term.String(61, "Customers") 'Customers
            Case "6"
                Return OfficeCore.Term.String(224, "Workflow") 'Workflow
            Case "7"
                Return OfficeCore.Term.String(8657, "Project") 'Project
            Case "8"
                Return OfficeCore.Term.String(2264, "Assets") 'Assets
            Case "9"
                Return OfficeCore.Term.String(26437, "Cash flow") 'Cash flow
            Case "10"
                Return OfficeCore.Term.String(6358, "System") 'System
            Case "11"
                Return OfficeCore.Term.String(25591, "Suppliers") 'Suppliers
            Case "12"
                Return OfficeCore.Term.String(6436, "Marketing") 'Marketing
        End Select
    End Function

    ''' <summary>
    ''' Labels come from the filtered search list, so they stay aligned with the indices that
    ''' GALNENIXSearchTypeRibbon_Click receives.
    ''' </summary>
    Private Function GetSearchTypeLabel(ByVal index As Integer) As String
        If allSearchPreferences Is Nothing Then
            Return Nothing
        End If

        If allSearchPreferences(index) Is Nothing Then
            Return Nothing
        End If

        Select Case allSearchPreferences(index)
            Case "1"
                Return OfficeCore.Term.String(13, "People") 'People
            Case "2"
                Return OfficeCore.Term.String(9, "Accounts") 'Accounts
            Case "3"
                Return OfficeCore.Term.String(17, "Requests") 'Requests
            Case "4"
                Return OfficeCore.Term.String(9889, "Items") 'Items
            Case "5"
                Return OfficeCore.Term.String(8671, "Projects") 'Projects
            Case "6"
                Return OfficeCore.Term.String(8550, "Documents") 'Documents
            Case "7"
                Return OfficeCore.Term.String(2264, "Assets") 'Assets
            Case "8"
                Return OfficeCore.Term.String(8699, "Invoices") 'Invoices
            Case "9"
                Return OfficeCore.Term.String(34680, "Opportunities") 'Opportunities
            Case "10"
                Return OfficeCore.Term.String(3818, "Quotations") 'Quotations
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' Every report entry opens the same menu page with a different layout value. Only System adds
    ''' an extra Source parameter.
    ''' </summary>
    Private Sub ReportItemClick(ByVal index As Integer)
        Select Case allModulesPreference(index)
            Case "1"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Documents&LayoutPanel=Report", "") 'Document
            Case "2"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=HRM&LayoutPanel=Report", "") 'HRM
            Case "3"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Financial&LayoutPanel=Report", "") 'Financial
            Case "4"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Logistics&LayoutPanel=Report", "") 'Logistics
            Case "5"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=CRM&LayoutPanel=Report", "") 'Customers
            Case "6"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Workflow&LayoutPanel=Report", "") 'Workflow
            Case "7"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Project&LayoutPanel=Report", "") 'Project
            Case "8"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Assets&LayoutPanel=Report", "") 'Assets
            Case "9"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=CashFlow&LayoutPanel=Report", "") 'Cash flow
            Case "10"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=System&LayoutPanel=Report&Source=1", "") 'System
            Case "11"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=SCM&LayoutPanel=Report", "") 'Suppliers
            Case "12"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Marketing&LayoutPanel=Report", "") 'Marketing
        End Select
    End Sub

    ''' <summary>
    ''' Finds the dropdown caption through a chain of fallbacks: the current entity, then the
    ''' persisted last-used entity, then Documents if the user's search preferences include code 6,
    ''' and finally the first filtered search type.
    ''' </summary>
    Private Function GetSelectedSearchEntityLabel() As String

        Select Case Globals.CalvetroAddin._selectedSearchEntity
            Case SearchEntity.Resources
                Return OfficeCore.Term.String(13, "People")
            Case SearchEntity.Accounts
                Return OfficeCore.Term.String(9, "Accounts")
            Case SearchEntity.Requests
                Return OfficeCore.Term.String(17, "Requests")
            Case SearchEntity.Items
                Return OfficeCore.Term.String(9889, "Items")
            Case SearchEntity.Projects
                Return OfficeCore.Term.String(8671, "Projects")
            Case SearchEntity.Documents
                Return OfficeCore.Term.String(8550, "Documents")
            Case SearchEntity.Assets
                Return OfficeCore.Term.String(2264, "Assets")
            Case SearchEntity.Invoices
                Return OfficeCore.Term.String(8699, "Invoices")
            Case SearchEntity.Opportunities
                Return OfficeCore.Term.String(34680, "Opportunities")
            Case SearchEntity.Quotations
                Return OfficeCore.Term.String(3818, "Quotations")
            Case Else
                ' LastUsedSearchEntityLabel also overwrites the add-in's selected entity with the
                ' persisted value, so a recognised value here becomes the current selection as
                ' well.
                Dim lastUsedItem As String = LastUsedSearchEntityLabel()
                If Not String.IsNullOrEmpty(lastUsedItem) Then
                    Return lastUsedItem
                Else
                    ' The raw preferences are loaded lazily. An empty array makes UBound return
                    ' -1, so the loop below is skipped.
                    If searchPreferences Is Nothing Then
                        searchPreferences = Globals.CalvetroAddin.GetSearchPreference(True)
                    End If
                    For i As Integer = 0 To UBound(searchPreferences)
                        ' If code 6 is present, only the label is returned and the selected entity
                        ' is left unchanged. For example, preferences "2","6" show "Documents".
                        If searchPreferences(i) = 6 Then 'look for documents label
                            Return OfficeCore.Term.String(8550, "Documents")
                        End If
                    Next
                    ' FirstSearchItem reads allSearchPreferences(0), so it relies on GetItemCount
                    ' having filled that list for GALNENIXSearchTypeRibbon.
                    Return FirstSearchItem()
                End If
        End Select
    End Function

    ''' <summary>
    ''' Reads the persisted entity, makes it the add-in's current selection, and returns its label.
    ''' An unrecognised value gives Nothing, which lets the caller fall back further.
    ''' </summary>
    Private Function LastUsedSearchEntityLabel() As String

        Globals.CalvetroAddin._selectedSearchEntity = OfficeCore.Setting.MSOutlook.LastUsedSearchEntity(SearchEntity.Documents)

        Select Case Globals.CalvetroAddin._selectedSearchEntity
            Case SearchEntity.Resources
                Return OfficeCore.Term.String(13, "People")
            Case SearchEntity.Accounts
                Return OfficeCore.Term.String(9, "Accounts")
            Case SearchEntity.Requests
                Return OfficeCore.Term.String(17, "Requests")
            Case SearchEntity.Items
                Return OfficeCore.Term.String(9889, "Items")
            Case SearchEntity.Projects
                Return OfficeCore.Term.String(8671, "Projects")
            Case SearchEntity.Documents
                Return OfficeCore.Term.String(8550, "Documents")
            Case SearchEntity.Assets
                Return OfficeCore.Term.String(2264, "Assets")
            Case SearchEntity.Invoices
                Return OfficeCore.Term.String(8699, "Invoices")
            Case SearchEntity.Opportunities
                Return OfficeCore.Term.String(34680, "Opportunities")
            Case SearchEntity.Quotations
                Return OfficeCore.Term.String(3818, "Quotations")
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Labels the first entry of the filtered search list. For example, filtered codes "2","4" give
    ''' "Accounts". The list has to hold at least one entry.
    ''' </summary>
    Private Function FirstSearchItem() As String

        Select Case allSearchPreferences(0)
            Case "1"
                Return OfficeCore.Term.String(13, "People")
            Case "2"
                Return OfficeCore.Term.String(9, "Accounts")
            Case "3"
                Return OfficeCore.Term.String(17, "Requests")
            Case "4"
                Return OfficeCore.Term.String(9889, "Items")
            Case "5"
                Return OfficeCore.Term.String(8671, "Projects")
            Case "6"
                Return OfficeCore.Term.String(8550, "Documents")
            Case "7"
                Return OfficeCore.Term.String(2264, "Assets")
            Case "8"
                Return OfficeCore.Term.String(8699, "Invoices")
            Case "9"
                Return OfficeCore.Term.String(34680, "Opportunities")
            Case "10"
                Return OfficeCore.Term.String(3818, "Quotations")
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' Decides save and view enabling from the explorer selection. Callers use the result directly
    ''' for save IDs and negated for view IDs, so for view IDs a True result means disabled.
    ''' </summary>
    Private Function Event_Explorer_SelectionChange(ByVal controlID As String) As Boolean
        Dim singleItemIsSaved As Boolean
        Dim singleItemHasPermission As Boolean
        Dim multipleItemComplitlySaved As Boolean
        Dim multipleItemHasNoPermission As Boolean
        Dim isOutboxOrSentbox As Boolean
        Dim isJunkItem As Boolean

        ' Despite its name, this is the whole Selection collection. Outlook collections are
        ' indexed from 1, as the itemsCount(1) reads below show.
        Dim itemsCount As Selection = Globals.CalvetroAddin.Application.ActiveExplorer.Selection

        ' An empty selection returns True, which enables Save and disables View.
        If itemsCount.Count = 0 Then
            Return True
        ElseIf itemsCount.Count > 10 Then
            'if Selected MailItem Count is more than 10 then Disable Save button and enable view button
            If controlID = "GALNENIXMailViewRibbon" OrElse controlID = "HomeMailViewRibbon" Then
                Return True 'Disabling save button but not the view button
            Else
                Return False
            End If
        Else
            singleItemHasPermission = False
            isOutboxOrSentbox = False
            isJunkItem = False

            'Check to see if user selects a Item from Sent Folder
            'If so, disable the Toolbar SAVE button.
            isOutboxOrSentbox = OutlookUIHelper.IsOutboxItem(Globals.CalvetroAddin.Application.ActiveExplorer.CurrentFolder.Name)

            ' Junk folder detection is also based only on the current folder's name.
            isJunkItem = OutlookUIHelper.IsJunkMailItem(Globals.CalvetroAddin.Application.ActiveExplorer.CurrentFolder.Name)

            'Enable or Disable Save Button according to the selected item(s) in Outlook Explorer.
            If itemsCount.Count = 1 Then 'Single email is selected from DefaultFolders.oFolderInbox / oFolderDraft / oFolderOutbox / Searchfolders
                If Not isOutboxOrSentbox AndAlso Not isJunkItem Then
                    ' Items in outbox, sent or junk folders are not checked, so both flags stay
                    ' False and the save check further down returns False.
                    singleItemIsSaved = OutlookUIHelper.IsSavedToServer(itemsCount(1))
                    singleItemHasPermission = OutlookUIHelper.HasPermissionOnItem(itemsCount(1))
                End If

                'Disable the save button if the item is not saved yet.
                If controlID = "GALNENIXMailViewRibbon" OrElse controlID = "HomeMailViewRibbon" Then
                    ' For a view ID, True is returned when the item is not saved yet, which
                    ' disables View. A saved item enables View.
                    Return (Not singleItemIsSaved)
                End If
            ElseIf itemsCount.Count > 1 AndAlso itemsCount.Count <= 10 Then 'More than one item is selected
                If controlID = "GALNENIXMailViewRibbon" OrElse controlID = "HomeMailViewRibbon" Then
                    Return True
                End If

                ' For 2–10 items, the first flag becomes True once any item is not saved to the
                ' server, and the second once any item has permission. The loop stops when both
                ' are set.
                If Not isOutboxOrSentbox AndAlso Not isJunkItem Then
                    For Each Item As Object In itemsCount
                        If OutlookUIHelper.IsSavedToServer(Item) = False AndAlso multipleItemComplitlySaved = False Then
                            multipleItemComplitlySaved = True
                        End If
                        If OutlookUIHelper.HasPermissionOnItem(Item) = True AndAlso multipleItemHasNoPermission = False Then
                            multipleItemHasNoPermission = True
                        End If

                        If multipleItemComplitlySaved AndAlso multipleItemHasNoPermission Then
                            Exit For
                        End If
                    Next Item
                    ' Save becomes possible only when both flags are set. For example, one saved
                    ' item with permission plus one unsaved item without permission sets both
                    ' flags and enables Save.
                    singleItemHasPermission = (multipleItemComplitlySaved AndAlso multipleItemHasNoPermission)
                End If

                ' Clearing this flag means the multi-item case is decided only by the combined
                ' permission result.
                singleItemIsSaved = False

            ElseIf itemsCount.Count > 10 Then 'All items are selected in Explorer
                'Disable the save button if the item is not saved yet.
                singleItemIsSaved = False
                singleItemHasPermission = False
                'When All Emails are selected
                'Disable the Save Button
                'Disable the View Button if "View Button is disable"
                If controlID = "GALNENIXMailViewRibbon" OrElse controlID = "HomeMailViewRibbon" Then
                    Return True 'Disabling save button but not the view button
                End If
            End If

            ' Save is disabled when permission is missing or the single item is already saved. For
            ' example, an unsaved inbox mail with permission passes and reaches the final True.
            If singleItemHasPermission = False OrElse singleItemIsSaved = True Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Enabling rule for the context-menu save and view entries. Items in junk or outbox folders,
    ''' empty selections and selections of more than 10 items all give False.
    ''' </summary>
    Private Function ContextSave_Explorer_SelectionChange(ByVal controlID As String) As Boolean
        Dim multipleItemComplitlySaved As Boolean
        Dim multipleItemHasNoPermission As Boolean

        Dim itemsCount As Selection = Globals.CalvetroAddin.Application.ActiveExplorer.Selection

        If Not OutlookUIHelper.IsJunkMailItem(Globals.CalvetroAddin.Application.ActiveExplorer.CurrentFolder.Name) AndAlso Not OutlookUIHelper.IsOutboxItem(Globals.CalvetroAddin.Application.ActiveExplorer.CurrentFolder.Name) AndAlso itemsCount.Count >= 1 AndAlso itemsCount.Count <= 10 Then
            If itemsCount.Count = 1 Then 'One item is selected
                If OutlookUIHelper.HasPermissionOnItem(itemsCount(1)) Then
                    If controlID = "contextmenuEmailSave" OrElse controlID = "contextmenuEmailSaveAs" OrElse controlID = "contextmenuEmailSave_multiple" OrElse controlID = "contextmenuEmailSaveAs_multiple" Then
                        ' A single permitted item enables the save entries only while it is not
                        ' yet saved to the server.
                        Return (Not OutlookUIHelper.IsSavedToServer(itemsCount(1)))
                    ElseIf controlID = "contextmenuEmailView" Then
                        ' Only "contextmenuEmailView" is enabled for a saved single item.
                        ' "contextmenuEmailView_multiple" reaches the end of the function and gets
                        ' False.
                        Return OutlookUIHelper.IsSavedToServer(itemsCount(1))
                    End If
                Else
                    Return False
                End If
            ElseIf itemsCount.Count > 1 AndAlso itemsCount.Count <= 10 Then 'More than one item is selected
                For Each Item As Object In itemsCount
                    If Not OutlookUIHelper.IsSavedToServer(Item) AndAlso Not multipleItemComplitlySaved Then
                        multipleItemComplitlySaved = True
                    End If
                    If OutlookUIHelper.HasPermissionOnItem(Item) AndAlso Not multipleItemHasNoPermission Then
                        multipleItemHasNoPermission = True
                    End If

                    If multipleItemComplitlySaved AndAlso multipleItemHasNoPermission Then
                        Exit For
                    End If
                Next Item

                ' With 2–10 items, the save entries need at least one unsaved item and at least
                ' one permitted item. The view entries are always disabled here.
                If controlID = "contextmenuEmailSave" OrElse controlID = "contextmenuEmailSaveAs" OrElse controlID = "contextmenuEmailSave_multiple" OrElse controlID = "contextmenuEmailSaveAs_multiple" Then
                    If multipleItemComplitlySaved = True AndAlso multipleItemHasNoPermission = True Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If
        Else
            'This means that All Items are selected Or Items are from
            'Junk mail Folder
            Return False

        End If
        ' Nothing converts to False for a Boolean result, so every path that was not handled
        ' disables the entry.
        Return Nothing


    End Function

    ''' <summary>
    ''' Inspector-window rule: with no active inspector, or a folder that the helper rejects, both
    ''' buttons are disabled.
    ''' </summary>
    Private Function Event_Inspector_Activate(ByVal controlID As String) As Boolean
        If (Globals.CalvetroAddin.Application.ActiveInspector Is Nothing) Then
            Return False
        End If

        If (Not OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(Globals.CalvetroAddin.Application.ActiveInspector))) Then
            Return False
        End If

        If controlID = "MailSaveRibbonSplitButton" Then
            ' The split save button is enabled only while the open item is not saved to the
            ' server. The view toggle uses the opposite test, and any other ID falls through to
            ' False.
            Return (Not OutlookUIHelper.IsSavedToServer(Globals.CalvetroAddin.Application.ActiveInspector.CurrentItem))
        ElseIf controlID = "MailViewRibbonToggleButton" Then
            Return OutlookUIHelper.IsSavedToServer(Globals.CalvetroAddin.Application.ActiveInspector.CurrentItem)
        End If
    End Function

    ''' <summary>
    ''' Called on an explorer selection change. It switches GetEnabled to explorer rules and
    ''' invalidates every save and view control, so Office re-queries their enabled state. It needs
    ''' Ribbon_Load to have set the shared ribbon first.
    ''' </summary>
    Public Shared Sub RibbonX_Explorer_SelectionChange()
        eventAction = EventActions.ExplorerSelectionChange

        ribbon.InvalidateControl("GALNENIXMailSaveRibbon")
        ribbon.InvalidateControl("HomeMailSaveRibbon")
        ribbon.InvalidateControl("contextmenuEmailSave")
        ribbon.InvalidateControl("contextmenuEmailSaveAs")
        ribbon.InvalidateControl("contextmenuEmailView")

        ribbon.InvalidateControl("contextmenuEmailSave_multiple")
        ribbon.InvalidateControl("contextmenuEmailSaveAs_multiple")
        ribbon.InvalidateControl("contextmenuEmailView_multiple")

        ribbon.InvalidateControl("GALNENIXMailViewRibbon")
        ribbon.InvalidateControl("HomeMailViewRibbon")
    End Sub

    ''' <summary>
    ''' Called on inspector activation. It switches to inspector rules and invalidates the inspector
    ''' buttons, including the save-at-send toggle, so GetPressed runs again for the newly active
    ''' window.
    ''' </summary>
    Public Shared Sub RibbonX_Inspector_Activate()
        eventAction = EventActions.InspectorActivate

        ribbon.InvalidateControl("MailSaveRibbonSplitButton")
        ribbon.InvalidateControl("MailViewRibbonToggleButton")
        ribbon.InvalidateControl("NewMailSaveOnSendRibbonToggleButton")
    End Sub

#End Region

    ''' <summary>
    ''' Shared between instances and written only by the two RibbonX methods. Its default value is
    ''' ExplorerSelectionChange, so explorer controls are checked against the selection before any
    ''' event has been recorded.
    ''' </summary>
    Private Shared eventAction As EventActions

End Class
