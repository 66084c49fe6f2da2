' Builds and runs the Synergy ribbon for Outlook windows. On load it makes sure user settings are
' loaded once and labels the mail and new-mail buttons. Only in explorer windows of Outlook major
' version 14 or later does it also fill the navigation, menu, My Work and Create galleries from
' the user's preference arrays. Gallery items are reused in place: each recognised preference code
' fills the next designer slot, writes a Tag saying what the slot stands for, and leftover slots
' are removed. Click handlers read that Tag back and turn it into a page path for
' Globals.CalvetroAddin.NavigateUrlCustomFolder, or turn a button into a save or view call on the
' current DocumentController. Controls and choices are also written into fields on
' Globals.CalvetroAddin, so this ribbon and the add-in share state, and each render overwrites
' what an earlier ribbon stored there.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Core
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Personalization
Imports System.Globalization


Partial Public Class CalvetroRibbon

#Region "CalvetroRibbon Eventargs"

    ''' <summary>
    ''' Handles the ribbon's Load event. Every step sits inside the Try, so an exception silently
    ''' ends the remaining steps. Controls set before the failure keep their new values and later
    ''' ones keep whatever they had before.
    ''' </summary>
    Private Sub CalvetroRibbon_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs)

        Try

            ' With no window context there is nothing to label or refresh, so the whole load is
            ' skipped, including the one-time settings load below.
            If Me.Context Is Nothing Then Exit Sub

            ' This procedure is run when the ribbon is being created

            Dim currentmajorversion As Integer = OfficeCore.GetOfficeApplicationMajorVersion(Globals.CalvetroAddin.Application.Version)
            ' The flag lives on the add-in, so only the first ribbon to load runs this block;
            ' later ribbons, including those of new mail windows, reuse the loaded settings.
            ' UpdateRoamingLocal runs before Setting.Load, and the flag is set only after Load
            ' returns, so if Load throws the next ribbon to load tries again.
            If Not Globals.CalvetroAddin._isSettingsLoaded Then
                OfficeCore.UpdateRoamingLocal()
                OfficeCore.Setting.Load(GetUserSettingsFrom.Smart, True)
                Globals.CalvetroAddin._isSettingsLoaded = True
            End If

            ' The wrapper is looked up once and kept for this ribbon. Explorer ribbons never set
            ' it, so the new-mail button handlers further down, which read wrappedInspector, only
            ' work on ribbons that belong to an inspector window.
            If wrappedInspector Is Nothing AndAlso TypeOf Me.Context Is Microsoft.Office.Interop.Outlook.Inspector Then
                wrappedInspector = Globals.CalvetroAddin.FindWrappedInspector(Me.Context)
            End If

            ' Show or not the Calvetro Tab
            If currentmajorversion >= 14 Then
                ' From major version 14 on, the tab shows only when the ribbon belongs to an
                ' explorer window. For example, an inspector on version 15 gets Visible False here
                ' and therefore skips every Render call further down.
                Me.TabSynergy.Visible = TypeOf Me.Context Is Microsoft.Office.Interop.Outlook.Explorer
                ' When no explorer window is open, the button rules are applied directly to this
                ' ribbon's context.
                If Globals.CalvetroAddin.Application.Explorers.Count = 0 Then
                    OutlookUIHelper.EnabledRibbonButtonRules(Me.Context)
                End If
            Else
                ' Below major version 14 the tab is always hidden, so none of the gallery filling
                ' below runs, while the refresh block is skipped as well.
                Me.TabSynergy.Visible = False
            End If

            ' This group label is a fixed literal, unlike the button texts, which are looked up
            ' through OfficeCore.Term.String with a numeric key and an English text.
            Me.MailItemGALNENIXAddInRibbonGroup.Label = "Synergy"

            ' Labels, images and tips are set on every load, whatever window the ribbon belongs
            ' to; which of these buttons the user sees is decided in the refresh block further
            ' down.
            Me.MailSaveRibbonSplitButton.Label = OfficeCore.Term.String(24522, "Save")
            Me.MailSaveRibbonSplitButton.Image = OfficeCore.GetResourceBitmap("QuickSave_Large")
            Me.MailSaveRibbonSplitButton.ScreenTip = OfficeCore.Term.String(24522, "Save")
            Me.MailSaveRibbonSplitButton.SuperTip = OfficeCore.Term.String(35987, "Save to Calvetro Synergy Enterprise")
            Me.MailQuickSaveRibbonButton.Label = OfficeCore.Term.String(24522, "Save")
            Me.MailQuickSaveRibbonButton.Image = OfficeCore.GetResourceBitmap("QuickSave")
            Me.MailSaveAsRibbonButton.Label = OfficeCore.Term.String(9879, "Save as")
            Me.MailSaveAsRibbonButton.Image = OfficeCore.GetResourceBitmap("QuickSave")
            Me.MailViewRibbonToggleButton.Label = OfficeCore.Term.String(33, "View")
            Me.MailViewRibbonToggleButton.Image = OfficeCore.GetResourceBitmap("View_Large")
            Me.MailViewRibbonToggleButton.ScreenTip = OfficeCore.Term.String(33, "View")
            Me.MailViewRibbonToggleButton.SuperTip = OfficeCore.Term.String(35845, "View the selected item in Calvetro Synergy Enterprise")

            ' Nieuwe mail items
            Me.NewMailItemGALNENIXAddInRibbonGroup.Label = "Synergy"
            Me.NewMailSaveOnSendRibbonToggleButton.Image = OfficeCore.GetResourceBitmap("QuickSave_Large")
            Me.NewMailSaveOnSendRibbonToggleButton.Label = OfficeCore.Term.String(36648, "Save at send")
            Me.NewMailSaveOnSendRibbonToggleButton.ScreenTip = OfficeCore.Term.String(36648, "Save at send")
            Me.NewMailSaveOnSendRibbonToggleButton.SuperTip = OfficeCore.Term.String(36929, "Show save dialog when I send this email.")
            ' Starts checked only when AskUserToSaveEmail equals exactly 1; 0, 2 or any other
            ' value leaves it unchecked. Clicking the button later changes only the MailManager of
            ' that window and never writes this setting back.
            Me.NewMailSaveOnSendRibbonToggleButton.Checked = (OfficeCore.Setting.MSOutlook.EmailManagement.AskUserToSaveEmail = 1)

            Me.NewMailAttachmentRibbonButton.Image = OfficeCore.GetResourceBitmap("Attachment_Large")
            Me.NewMailAttachmentRibbonButton.Label = OfficeCore.Term.String(37, "Attachment")
            Me.NewMailAttachmentRibbonButton.ScreenTip = OfficeCore.Term.String(37, "Attachment")
            Me.NewMailAttachmentRibbonButton.SuperTip = OfficeCore.Term.String(40715, "Attach Synergy document attachments")

            ' True only for explorer windows on major version 14 or later, as decided above.
            ' Gallery filling happens only here, so inspector ribbons never run the Render methods
            ' and their galleries keep the items they already have.
            If Me.TabSynergy.Visible Then

                Me.RenderHomeMailRibbons()
                Me.RenderRibbonGroupNavigation()
                Me.RenderRibbonGroupMenu()
                Me.RenderRibbonGroupActions()
                Me.RenderSearchRibbons(False)

            End If

            'Refresh visible controls
            If currentmajorversion >= 14 Then
                ' Only inspector ribbons can reach this, because wrappedInspector is assigned only
                ' when the context is an Inspector.
                If Not IsNothing(wrappedInspector) Then
                    Dim item As Object = wrappedInspector.Inspector.CurrentItem
                    ' Select Case True runs the first Case whose condition is true. Only a
                    ' MailItem is handled, so an inspector showing an appointment, contact or
                    ' other item leaves these controls unchanged and applies no button rules.
                    Select Case True
                        Case TypeOf item Is Microsoft.Office.Interop.Outlook.MailItem
                            ' For any mail item, new or received, the same three calls run with
                            ' the True flag, and the button rules are then applied to this
                            ' inspector rather than to Me.Context.
                            Tools.SetRibbonControlsVisibleProperties(Me, True, "Mail", Nothing)
                            Tools.SetRibbonControlsVisibleProperties(Me, True, "NewMail", Nothing)
                            Tools.SetRibbonControlsVisibleProperties(Me, True, "HomeMail", Nothing)
                            OutlookUIHelper.EnabledRibbonButtonRules(wrappedInspector.Inspector)

                    End Select
                End If
            End If
            ' Runs for every window type and every version, as long as nothing above threw.
            ExplorerWrapper.RefreshUI()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns DocumentController.Current() on each read instead of keeping it, so every save and
    ''' view handler uses whatever controller is current at the moment of the click.
    ''' </summary>
    Public ReadOnly Property Controller() As DocumentController
        Get
            Return DocumentController.Current()
        End Get
    End Property

    Private _outlookUIHelper As OutlookUIHelper
    ''' <summary>
    ''' Created on first read and then kept for the life of this ribbon instance, so repeated
    ''' attachment clicks in one window share one helper.
    ''' </summary>
    Public ReadOnly Property UIHelper() As OutlookUIHelper
        Get
            If _outlookUIHelper Is Nothing Then
                _outlookUIHelper = New OutlookUIHelper
            End If
            Return _outlookUIHelper
        End Get
    End Property


    Friend Sub RefreshRibbonControlsState()
        Dim CalvetroItem As OutlookItem = wrappedInspector.OlItem
        Select Case CalvetroItem.ItemType
            Case Microsoft.Office.Interop.Outlook.OlItemType.olMailItem
        End Select
    End Sub

    ''' <summary>
    ''' Labels the navigation group and attaches the Back and Forward click handlers. AddHandler
    ''' adds one more handler each time it runs, so this must run once per ribbon instance; a second
    ''' call would make a single click run BackButtonClick twice.
    ''' </summary>
    Private Sub RenderRibbonGroupNavigation()

        ' Calvetro Navigation group

        Me.GALNENIXNavigationGroup.Label = OfficeCore.Term.String(37459, "Navigation")
        Me.GALNENIXNavigationGroup.Visible = True

        ' First item is back item
        Globals.CalvetroAddin._navBackRibbon = Me.GALNENIXNavRibbonBack
        Me.GALNENIXNavRibbonBack.Label = OfficeCore.Term.String(8365, "Back")
        Me.GALNENIXNavRibbonBack.ScreenTip = OfficeCore.Term.String(8179, "Go to previous page")
        Me.GALNENIXNavRibbonBack.Image = OfficeCore.GetResourceBitmap("Back_32")

        ' Koppelen event voor Click op Back button 
        AddHandler Me.GALNENIXNavRibbonBack.Click, New RibbonControlEventHandler(AddressOf BackRibbonClick)

        ' Second item is forward item
        Globals.CalvetroAddin._navRibbonGroup = Me.GALNENIXNavigationGroup
        ' The group reference is cached before the Forward button is labelled, and the Forward
        ' button itself is cached after its handler is attached; none of these steps reads
        ' another, so their order has no effect.
        Me.GALNENIXNavRibbonForward.Label = OfficeCore.Term.String(29499, "Forward")
        Me.GALNENIXNavRibbonForward.ScreenTip = OfficeCore.Term.String(8177, "Go to next page")
        Me.GALNENIXNavRibbonForward.Image = OfficeCore.GetResourceBitmap("Forward_32")
        AddHandler Me.GALNENIXNavRibbonForward.Click, New RibbonControlEventHandler(AddressOf ForwardRibbonClick)
        Globals.CalvetroAddin._navForwardRibbon = Me.GALNENIXNavRibbonForward
    End Sub

    ''' <summary>
    ''' Labels the Home and Workflow buttons, caches them on the add-in, then fills the My Work and
    ''' Create galleries, which each store their own gallery reference on the add-in as well.
    ''' </summary>
    Private Sub RenderRibbonGroupMenu()
        Me.GALNENIXMenuGroup.Label = OfficeCore.Term.String(16514, "Menu")
        Me.GALNENIXMenuGroup.Visible = True

        ' The Home button takes the same path as the Homepage entry of the My Work gallery,
        ' through ToNavigateMyWork with the same Tag string.
        Me.GALNENIXHomepageRibbon.Label = OfficeCore.Term.String(36995, "Home")
        Me.GALNENIXHomepageRibbon.Image = OfficeCore.GetResourceBitmap("Home_32")
        Me.GALNENIXHomepageRibbon.Visible = True
        Me.GALNENIXHomepageRibbon.ScreenTip = OfficeCore.Term.String(35830, "Homepage in Calvetro Synergy Enterprise")

        ' The Workflow button opens the same page as the My workflow entry of the My Work gallery.
        Me.GALNENIXWorkflowRibbon.Label = OfficeCore.Term.String(224, "Workflow")
        Me.GALNENIXWorkflowRibbon.Image = OfficeCore.GetResourceBitmap("Workflow_32")
        Me.GALNENIXWorkflowRibbon.Visible = True
        Me.GALNENIXWorkflowRibbon.ScreenTip = OfficeCore.Term.String(37592, "My workflow in Calvetro Synergy Enterprise")

        ' Cache buttons
        Globals.CalvetroAddin._menuRibbonGroup = Me.GALNENIXMenuGroup
        Globals.CalvetroAddin._menuHomeRibbon = Me.GALNENIXHomepageRibbon
        Globals.CalvetroAddin._menuWorkflowRibbon = Me.GALNENIXWorkflowRibbon

        ' My Work and Create keep separate slot counters and separate galleries, so calling them
        ' in this order does not change which items either one shows.
        Me.RenderMyWorkRibbons()
        Me.RenderCreateRibbons()

    End Sub

    ''' <summary>
    '''  render the ribbon gallery MyWork
    ''' </summary>
    Private Sub RenderMyWorkRibbons()
        ' The gallery is filled in place. Each recognised code writes into slot j and moves j on
        ' by one, and codes in the first array take slots before codes in the second. Codes with
        ' no matching case are skipped and use no slot. The recognised codes in both arrays
        ' together must not exceed the slots available (24 from the designer, one for each code),
        ' or Items.Item(j) throws.
        Dim lowerPreferences() As String = Globals.CalvetroAddin.GetPreference(True)
        ' lowerPreferences comes from GetPreference and upperPreferences from GetLowerPreference.
        ' The two arrays use different code sets, so the same number means different entries: 2 is
        ' Preferences in the first array and My accounts in the second.
        Dim upperPreferences() As String = Globals.CalvetroAddin.GetLowerPreference(True)
        Dim j As Integer
        Dim itemsCount As Integer
        Dim totalItemsOnGallery As Integer

        Dim visible As Boolean = False

        ' The gallery is shown only if at least one array has entries. When both are Nothing or
        ' both are empty, it is hidden and its reference stored without touching any items.
        If (Not lowerPreferences Is Nothing AndAlso lowerPreferences.Length > 0) OrElse (Not upperPreferences Is Nothing AndAlso upperPreferences.Length > 0) Then
            Me.GALNENIXMyWorkRibbon.Label = OfficeCore.Term.String(35430, "My Work")
            Me.GALNENIXMyWorkRibbon.ScreenTip = OfficeCore.Term.String(35841, "My work in Calvetro Synergy Enterprise")
            Me.GALNENIXMyWorkRibbon.Image = OfficeCore.GetResourceBitmap("My_work_32")
        Else
            Me.GALNENIXMyWorkRibbon.Visible = False
            'hidden preferences no need to display
            Globals.CalvetroAddin._menuMyworkRibbon = Me.GALNENIXMyWorkRibbon
            Exit Sub
        End If

        j = 0
        itemsCount = 0
        ' Read once before filling, so the trimming loop below works from the count of items the
        ' gallery had when this call began.
        totalItemsOnGallery = Me.GALNENIXMyWorkRibbon.Items.Count

        ' NOTE: Must take care of the sequence here. Otherwise, preferences may mess up.
        ' render higher preference first
        Dim i As Integer
        ' Entries are Strings compared with Integer cases, so each is converted to a number: "1"
        ' and "01" both match Case 1. Text that is not a number raises an exception that ends
        ' rendering and is swallowed by the Try in CalvetroRibbon_Load.
        If Not lowerPreferences Is Nothing Then
            itemsCount = itemsCount + lowerPreferences.Length
            For i = 0 To UBound(lowerPreferences)
                ' This array has no case for 9, so a 9 here takes no slot. Worked example:
                ' {"1","9","4"} with {"2"} in the second array puts Homepage in slot 0, My
                ' calendar in slot 1 and My accounts in slot 2, and j ends at 3.
                Select Case lowerPreferences(i)
                    Case 1
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(22512, "Homepage")
                        ' This Tag string is the key ToNavigateMyWork switches on; renaming it
                        ' here needs the same change there, or the entry will do nothing when
                        ' clicked.
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkHomepageRibbon"
                        ' Every entry uses the Blank image, so entries in this gallery differ only
                        ' by their label.
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 2
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(35284, "Preferences")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkPreferencesRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 3
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(838, "Explorer")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkExplorerRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 4
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(35338, "My calendar")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyCalendarRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 5
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(10285, "My planning")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyPlanningRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 6
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(32264, "News")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkNewsRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 7
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(20180, "Create")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkCreateRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 8
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(848, "Favourites")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkFavouritesRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 10
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(35339, "My workflow")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyWorkflowRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 11
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(808, "Me")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMeRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 12
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(10703, "History")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkHistoryRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 13
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(394, "Recent")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkRecentRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 14
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(32489, "Catalog")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkCatalogRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 15
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(14664, "Forum")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkForumRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                End Select
            Next
        End If
        ' Render lower level of preference
        Dim k As Integer
        ' No running total is kept for this array; j alone tracks how many slots both arrays have
        ' used so far.
        If Not upperPreferences Is Nothing Then
            For k = 0 To UBound(upperPreferences)
                Select Case upperPreferences(k)
                    Case 1
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(14211, "My people")
                        ' The label of this entry says My people while its Tag names resources;
                        ' ToNavigateMyWork goes by the Tag, so the label can change freely.
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyResourcesRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 2
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(35332, "My accounts") ' This replace the earlier way by OfficeCore.Term.String(60, "Accounts")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyAccountsRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 3
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(35337, "My requests")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyRequestsRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 4
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(35331, "My items")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyItemsRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 5
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(10219, "My projects")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyProjectsRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 6
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(35334, "My documents")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyDocumentsRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 7
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(35333, "My assets")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyAssetsRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 8
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(35335, "My invoices")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyInvoicesRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 9
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(35336, "My opportunities")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyOpportunitiesRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                    Case 10
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Label = OfficeCore.Term.String(37348, "My quotations")
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Tag = "GALNENIXMyWorkMyQuotationsRibbon"
                        Me.GALNENIXMyWorkRibbon.Items.Item(j).Image = OfficeCore.GetResourceBitmap("Blank")
                        j = j + 1
                        visible = True
                End Select
            Next
        End If
        ' clear the rest of item, in case, in later stage, the preferences value been changed
        If j < totalItemsOnGallery Then
            ' Always removes at index j, because each removal shifts the remaining items down.
            ' With 24 slots and 5 filled, index 5 is removed nineteen times. Removed slots are not
            ' recreated, so a later call can fill at most j slots.
            For i = j To totalItemsOnGallery - 1
                Me.GALNENIXMyWorkRibbon.Items.RemoveAt(j)
            Next
        End If

        ' visible becomes True only when at least one code matched. Arrays that hold only
        ' unrecognised codes therefore hide the gallery, even though its label and image were set
        ' and all its items were removed.
        Me.GALNENIXMyWorkRibbon.Visible = visible
        ' The reference is stored here and in the early-exit branch above, so the add-in always
        ' sees the gallery this call last rendered.
        Globals.CalvetroAddin._menuMyworkRibbon = Me.GALNENIXMyWorkRibbon
    End Sub
    ''' <summary>
    ''' Fills the Create gallery the same way: codes 1 to 10 each take the next slot and store a
    ''' SearchLinks value as the Tag, unrecognised codes are skipped, and unused slots are removed.
    ''' With Nothing the gallery is hidden and its items left as they are; an empty array runs no
    ''' loop, leaves i at 0, removes every item and hides the gallery.
    ''' </summary>
    Private Sub RenderCreateRibbons()
        Dim createPreference() As String = Globals.CalvetroAddin.GetCreatePreference(True)
        Dim visible As Boolean = False
        Dim i, j As Integer

        If Not createPreference Is Nothing Then
            Me.GALNENIXCreateRibbon.Label = OfficeCore.Term.String(20180, "Create")
            Me.GALNENIXCreateRibbon.ScreenTip = OfficeCore.Term.String(35842, "Create in Calvetro Synergy Enterprise")
            Me.GALNENIXCreateRibbon.Image = OfficeCore.GetResourceBitmap("Create_32")
            ' j holds the last index, not a count; for a three-entry array it is 2, and for an
            ' empty array it is -1.
            j = UBound(createPreference)
            i = 0
            Dim TotalItemsOnGallery As Integer
            TotalItemsOnGallery = Me.GALNENIXCreateRibbon.Items.Count
            Dim k, m As Integer
            For k = 0 To j
                Select Case createPreference(k)
                    Case 1
                        Me.GALNENIXCreateRibbon.Items.Item(i).Label = OfficeCore.Term.String(12, "Resource")
                        ' The Tag holds an enum value. ToNavigateCreate later reads it back as an
                        ' Integer and matches 1 to 10, so an entry navigates only if its
                        ' SearchLinks value equals the number of the matching case there.
                        Me.GALNENIXCreateRibbon.Items.Item(i).Tag = CalvetroAddIn.SearchLinks.Resource
                        Me.GALNENIXCreateRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 2
                        Me.GALNENIXCreateRibbon.Items.Item(i).Label = OfficeCore.Term.String(8, "Account")
                        Me.GALNENIXCreateRibbon.Items.Item(i).Tag = CalvetroAddIn.SearchLinks.Account
                        Me.GALNENIXCreateRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 3
                        Me.GALNENIXCreateRibbon.Items.Item(i).Label = OfficeCore.Term.String(16, "Request")
                        Me.GALNENIXCreateRibbon.Items.Item(i).Tag = CalvetroAddIn.SearchLinks.Request
                        Me.GALNENIXCreateRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 4
                        Me.GALNENIXCreateRibbon.Items.Item(i).Label = OfficeCore.Term.String(8702, "Item")
                        Me.GALNENIXCreateRibbon.Items.Item(i).Tag = CalvetroAddIn.SearchLinks.Item
                        Me.GALNENIXCreateRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 5
                        Me.GALNENIXCreateRibbon.Items.Item(i).Label = OfficeCore.Term.String(8657, "Project")
                        Me.GALNENIXCreateRibbon.Items.Item(i).Tag = CalvetroAddIn.SearchLinks.Project
                        Me.GALNENIXCreateRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 6
                        Me.GALNENIXCreateRibbon.Items.Item(i).Label = OfficeCore.Term.String(7226, "Document")
                        Me.GALNENIXCreateRibbon.Items.Item(i).Tag = CalvetroAddIn.SearchLinks.Document
                        Me.GALNENIXCreateRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 7
                        Me.GALNENIXCreateRibbon.Items.Item(i).Label = OfficeCore.Term.String(6562, "Asset")
                        Me.GALNENIXCreateRibbon.Items.Item(i).Tag = CalvetroAddIn.SearchLinks.Assets
                        Me.GALNENIXCreateRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 8
                        Me.GALNENIXCreateRibbon.Items.Item(i).Label = OfficeCore.Term.String(8693, "Invoice")
                        Me.GALNENIXCreateRibbon.Items.Item(i).Tag = CalvetroAddIn.SearchLinks.Invoices
                        Me.GALNENIXCreateRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 9
                        Me.GALNENIXCreateRibbon.Items.Item(i).Label = OfficeCore.Term.String(34831, "Opportunity")
                        Me.GALNENIXCreateRibbon.Items.Item(i).Tag = CalvetroAddIn.SearchLinks.Opportunities
                        Me.GALNENIXCreateRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 10
                        Me.GALNENIXCreateRibbon.Items.Item(i).Label = OfficeCore.Term.String(3819, "Quotation")
                        Me.GALNENIXCreateRibbon.Items.Item(i).Tag = CalvetroAddIn.SearchLinks.Quotation
                        Me.GALNENIXCreateRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                End Select
            Next
            ' Removal always takes index i because each RemoveAt shifts later items down. If the
            ' gallery held 10 items and 3 were filled, index 3 is removed seven times and only 3
            ' slots remain for later calls.
            If i < TotalItemsOnGallery Then ' some item need to be removed
                For m = i To TotalItemsOnGallery - 1
                    Me.GALNENIXCreateRibbon.Items.RemoveAt(i) 'Remove the rest of the items
                Next
            End If
        End If
        ' Stays False when createPreference is Nothing or no code matched, so the gallery is
        ' hidden in both cases.
        Me.GALNENIXCreateRibbon.Visible = visible
        Globals.CalvetroAddin._menuCreateRibbon = Me.GALNENIXCreateRibbon
    End Sub


    ''' <summary>
    ''' Fills the Reports gallery from the menu-modules preference, with the same slot filling and
    ''' trimming as the My Work and Create galleries, and stores both the gallery and the preference
    ''' array on the add-in.
    ''' </summary>
    Private Sub RenderReportsRibbons()

        ' For the EmployeeSelfService licence only the gallery reference is stored before
        ' returning. Its label, items and visibility stay as they were, and _modulesPreference
        ' keeps whatever value it had.
        If OfficeCore.Resource.UserLicenseType = Office.Personalization.UserLicenseType.EmployeeSelfService Then
            'Reports ribbonbuttons not supported for ESP
            Globals.CalvetroAddin._reportRibbon = GALNENIXReportsRibbon
            Exit Sub
        End If
        Dim visible As Boolean = False
        Dim modulespreferences() As String = Globals.CalvetroAddin.GetMenuModulesPreference(True)
        Dim j, k, itemsCount As Integer
        Dim i As Integer

        If Not modulespreferences Is Nothing Then j = UBound(modulespreferences)
        ' Counted before filling, so the trimming loop knows how many items existed before this
        ' call began.
        itemsCount = Me.GALNENIXReportsRibbon.Items.Count
        If Not modulespreferences Is Nothing Then
            Me.GALNENIXReportsRibbon.Label = OfficeCore.Term.String(211, "Reports")
            Me.GALNENIXReportsRibbon.ScreenTip = OfficeCore.Term.String(35843, "Reports in Calvetro Synergy Enterprise")
            Me.GALNENIXReportsRibbon.Image = OfficeCore.GetResourceBitmap("Reports_32")
            Me.GALNENIXReportsRibbon.Visible = True
            i = 0
            For k = 0 To UBound(modulespreferences)
                ' As in the other galleries, string entries are converted to numbers for these
                ' cases; codes outside 1 to 12 take no slot.
                Select Case modulespreferences(k)
                    Case 1
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(8550, "Documents")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.Documents
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 2
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(32656, "HRM")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.HRM
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 3
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(3426, "Financial")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.Financial
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 4
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(19646, "Logistics")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.Logistics
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 5
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(61, "Customers")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.Customers
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 6
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(224, "Workflow")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.Workflow
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 7
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(8657, "Project")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.Project
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 8
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(2264, "Assets")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.Assets
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 9
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(26437, "Cash flow")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.Cashflow
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 10
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(6358, "System")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.System
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 11
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(25591, "Suppliers")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.Suppliers
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                    Case 12
                        Me.GALNENIXReportsRibbon.Items.Item(i).Label = OfficeCore.Term.String(6436, "Marketing")
                        Me.GALNENIXReportsRibbon.Items.Item(i).Tag = CalvetroAddIn.MenuModules.Marketing
                        Me.GALNENIXReportsRibbon.Items.Item(i).Image = OfficeCore.GetResourceBitmap("Blank")
                        i = i + 1
                        visible = True
                End Select
            Next

            ' j is reused here as the loop counter; its earlier value, the last index of the
            ' array, is no longer needed at this point.
            If i < itemsCount Then ' some item need to be removed
                For j = i To itemsCount - 1
                    Me.GALNENIXReportsRibbon.Items.RemoveAt(i)
                Next
            End If
        End If

        Me.GALNENIXReportsRibbon.Visible = visible
        Globals.CalvetroAddin._reportRibbon = Me.GALNENIXReportsRibbon
        ' Stored even when Nothing, in which case the gallery above was hidden and left unfilled.
        Globals.CalvetroAddin._modulesPreference = modulespreferences
    End Sub

    ''' <summary>
    ''' Copies the new toggle state into this inspector's MailManager, so the choice affects only
    ''' the mail in this window; the AskUserToSaveEmail setting that set the initial state stays
    ''' unchanged. wrappedInspector is set in CalvetroRibbon_Load only for inspector windows.
    ''' </summary>
    Private Sub NewMailSaveOnSendRibbonToggleButton_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles NewMailSaveOnSendRibbonToggleButton.Click
        If Not IsNothing(wrappedInspector.MailManager) Then
            wrappedInspector.MailManager.SaveOnSend = DirectCast(sender, RibbonToggleButton).Checked
        End If
    End Sub

    ''' <summary>
    ''' Adds attachments to this window's mail through OutlookDocumentHelper, passing the helper
    ''' from UIHelper; nothing happens when the wrapper holds no mail.
    ''' </summary>
    Private Sub NewMailAttachmentRibbonButton_Click(sender As Object, e As RibbonControlEventArgs) Handles NewMailAttachmentRibbonButton.Click
        If Not IsNothing(wrappedInspector.OlMail) Then
            OutlookDocumentHelper.AddAttachment(UIHelper, wrappedInspector.OlMail)
        End If
    End Sub

    ''' <summary>
    ''' The split button's own click and the Save entry both perform a QuickSave; only the Save as
    ''' entry uses SaveMethod.SaveAs. The type is found by name through Type.GetType, which returns
    ''' Nothing when the name cannot be resolved.
    ''' </summary>
    Private Sub MailSaveRibbonSplitButton_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) _
         Handles MailSaveRibbonSplitButton.Click
        Controller.SaveDocument(Type.GetType(OutlookUIHelper.GetTypeName), SaveMethod.QuickSave, True)
    End Sub

    Private Sub MailQuickSaveRibbonButton_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) _
         Handles MailQuickSaveRibbonButton.Click
        Controller.SaveDocument(Type.GetType(OutlookUIHelper.GetTypeName), SaveMethod.QuickSave, True)
    End Sub

    Private Sub MailSaveAsRibbonButton_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) _
        Handles MailSaveAsRibbonButton.Click
        Controller.SaveDocument(Type.GetType(OutlookUIHelper.GetTypeName), SaveMethod.SaveAs, True)
    End Sub

    ''' <summary>
    ''' Uses the same type lookup as the save handlers and reads DocumentController.Current
    ''' directly, which is what the Controller property returns.
    ''' </summary>
    Private Sub MailViewRibbonToggleButton_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles MailViewRibbonToggleButton.Click
        DocumentController.Current.ViewDocument(Type.GetType(OutlookUIHelper.GetTypeName))
    End Sub

    ''' <summary>
    ''' Uses the Homepage Tag of the My Work gallery, so this button and that entry both open
    ''' /Home.aspx.
    ''' </summary>
    Private Sub GALNENIXHomepageRibbon_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) _
 Handles GALNENIXHomepageRibbon.Click
        ToNavigateMyWork("GALNENIXMyWorkHomepageRibbon")
    End Sub

    ''' <summary>
    ''' Opens the same page as the My workflow entry of the My Work gallery.
    ''' </summary>
    Private Sub GALNENIXWorkflowRibbon_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) _
 Handles GALNENIXWorkflowRibbon.Click
        Globals.CalvetroAddin.NavigateUrlCustomFolder("/WflRequests.aspx", "")
    End Sub

    ''' <summary>
    ''' The Tag of the selected item was set in RenderMyWorkRibbons; only items still present after
    ''' trimming can be selected.
    ''' </summary>
    Private Sub GALNENIXMyWorkRibbon_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) _
  Handles GALNENIXMyWorkRibbon.Click

        ToNavigateMyWork(GALNENIXMyWorkRibbon.SelectedItem.Tag)
    End Sub

    ''' <summary>
    ''' Maps each Tag string written by RenderMyWorkRibbons to one action. Most cases pass a path
    ''' relative to the site, with an empty second argument, to NavigateUrlCustomFolder; Preferences
    ''' calls PreferencesButtonClick instead. A string with no matching case does nothing.
    ''' </summary>
    Private Sub ToNavigateMyWork(ByVal myWorkEntity As String)
        Select Case myWorkEntity
            Case "GALNENIXMyWorkHomepageRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Home.aspx", "")
            Case "GALNENIXMyWorkPreferencesRibbon"
                Globals.CalvetroAddin.PreferencesButtonClick(Nothing, False)
            Case "GALNENIXMyWorkExplorerRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocExplorer.aspx", "")
            Case "GALNENIXMyWorkMyCalendarRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/WflCalendar.aspx", "")
            Case "GALNENIXMyWorkMyPlanningRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/HRMPersonalPlanning.aspx?View=Year&PlanType=1", "")
            Case "GALNENIXMyWorkNewsRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocNews.aspx", "")
            Case "GALNENIXMyWorkCreateRibbon" 'create page is not a page, create via toolbar button
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/MenuNew.aspx", "")
            Case "GALNENIXMyWorkFavouritesRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/SysFavorites.aspx", "")
            Case "GALNENIXMyWorkMyWorkflowRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/WflRequests.aspx", "")
            Case "GALNENIXMyWorkMeRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/HRMResourceCard.aspx", "")
            Case "GALNENIXMyWorkHistoryRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/SysReadRecent.aspx?Mode=4", "")
            Case "GALNENIXMyWorkRecentRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocList.aspx?Mode=4", "")
            Case "GALNENIXMyWorkCatalogRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/LogCatalogue.aspx", "")
            Case "GALNENIXMyWorkForumRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocForumMain.aspx?ForumAction=1", "")
            Case "GALNENIXMyWorkMyResourcesRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/HRMResources.aspx?View=0&Involvement=0", "")
            Case "GALNENIXMyWorkMyAccountsRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMAccounts.aspx", "")
            Case "GALNENIXMyWorkMyRequestsRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/WflRequests.aspx?Show=1&View=-2&Source=R", "")
            Case "GALNENIXMyWorkMyItemsRibbon"
                ' The current ResourceID is read when the URL is built, so the page opens for the
                ' resource OfficeCore.Resource reports at the moment of the click.
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/LogMyItems.aspx?SCAction=1&Involvement=2" & "&Employee=" & OfficeCore.Resource.ResourceID, "")
            Case "GALNENIXMyWorkMyProjectsRibbon"
                ' The query is built at click time from ResourceID and FullName; for ResourceID 42
                ' it begins View=MyProjects&resID=42 and ends with SCAction=15.
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/ProMyProjects.aspx?View=MyProjects&resID=" & OfficeCore.Resource.ResourceID & "&RestrictionTitle=Projects%3a+" & OfficeCore.Resource.FullName & "&SCAction=15", "")
            Case "GALNENIXMyWorkMyDocumentsRibbon" 'Documents in user's folder
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocList.aspx?Source=MyDocuments", "")
            Case "GALNENIXMyWorkMyAssetsRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/AssAssets.aspx?Resource=" & OfficeCore.Resource.ResourceID, "")
            Case "GALNENIXMyWorkMyInvoicesRibbon"
                ' The three literal pieces are joined with + into one query, giving
                ' DontUseSettings=1&Refresh=Refresh&PageSize=20&Requests=To+be+invoiced&Topic=I&MyFlowOnly=on
                ' after the question mark.
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/LogTransactions.aspx?" + _
"DontUseSettings=1&Refresh=Refresh&PageSize=20&" + _
"Requests=To+be+invoiced&Topic=I&MyFlowOnly=on", "")
            Case "GALNENIXMyWorkMyOpportunitiesRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMOpportunities.aspx", "")
            Case "GALNENIXMyWorkMyQuotationsRibbon"
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMQuotations.aspx?Owner=" & OfficeCore.Resource.ResourceID, "")
        End Select
    End Sub

    Private Sub GALNENIXCreateRibbon_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) _
  Handles GALNENIXCreateRibbon.Click
        ToNavigateCreate(GALNENIXCreateRibbon.SelectedItem.Tag)
    End Sub

    ''' <summary>
    ''' Receives the gallery Tag converted to Integer. Numbers 1 to 10 follow the order of the
    ''' Create gallery cases and each opens a page for a new record; any other number does nothing.
    ''' </summary>
    Private Sub ToNavigateCreate(ByVal createEntity As Integer)
        Select Case createEntity
            Case 1
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/HRMResource.aspx?BCAction=0", "")
            Case 2
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMNewAccTypeList.aspx?Action=1", "")
            Case 3
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/WflRequestTypes.aspx?Action=1&IsNew=1", "")
            Case 4
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/LogItem.aspx?BCAction=0", "")
            Case 5
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/ProEdit.aspx?BCAction=0", "")
            Case 6
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/DocNewCatTypeList.aspx", "")
            Case 7
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/AssAsset.aspx?BCAction=0", "")
            Case 8 ' Invoice
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/FinEntry.aspx?BCAction=0", "")
            Case 9
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMOpportunityMaint.aspx?BCAction=0", "")
            Case 10
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/CRMQuotationMaint.aspx?BCAction=0", "")
        End Select
    End Sub

    ''' <summary>
    ''' These parameterless wrappers each pass a fixed Tag to ToNavigateMyWork, so they open the
    ''' same pages as the matching My Work entries whether or not those entries are in the gallery.
    ''' </summary>
    Private Sub LinksHomepageClick()
        ToNavigateMyWork("GALNENIXMyWorkHomepageRibbon")
    End Sub
    Private Sub LinksPreferencesClick()
        ToNavigateMyWork("GALNENIXMyWorkPreferencesRibbon")
    End Sub
    Private Sub LinksExplorerClick()
        ToNavigateMyWork("GALNENIXMyWorkExplorerRibbon")
    End Sub
    Private Sub LinksCalendarClick()
        ToNavigateMyWork("GALNENIXMyWorkMyCalendarRibbon")
    End Sub
    Private Sub LinksPlanningClick()
        ToNavigateMyWork("GALNENIXMyWorkMyPlanningRibbon")
    End Sub
    Private Sub LinksNewsClick()
        ToNavigateMyWork("GALNENIXMyWorkNewsRibbon")
    End Sub
    Private Sub LinksCreateClick()

        ToNavigateMyWork("GALNENIXMyWorkCreateRibbon")
    End Sub

    Private Sub LinksFavouritesClick()
        ToNavigateMyWork("GALNENIXMyWorkFavouritesRibbon")
    End Sub

    Private Sub LinksWorkflowClick()
        ToNavigateMyWork("GALNENIXMyWorkMyWorkflowRibbon")
    End Sub
    ''' <summary>
    ''' Goes to the Me entry, which opens HRMResourceCard.aspx, not to the My people list of
    ''' resources.
    ''' </summary>
    Private Sub LinksResourceClick()
        ToNavigateMyWork("GALNENIXMyWorkMeRibbon")
    End Sub
    Private Sub LinksHistoryClick()
        ToNavigateMyWork("GALNENIXMyWorkHistoryRibbon")
    End Sub
    Private Sub LinksRecentClick()
        ToNavigateMyWork("GALNENIXMyWorkRecentRibbon")
    End Sub
    Private Sub LinksCatalogClick()
        ToNavigateMyWork("GALNENIXMyWorkCatalogRibbon")
    End Sub
    Private Sub LinksForumClick()
        ToNavigateMyWork("GALNENIXMyWorkForumRibbon")
    End Sub

    ''' <summary>
    ''' Takes no parameters, yet is attached as a RibbonControlEventHandler in
    ''' RenderRibbonGroupNavigation; Visual Basic's relaxed delegate conversion allows a handler
    ''' that ignores the sender and the event arguments.
    ''' </summary>
    Private Sub BackRibbonClick()
        Globals.CalvetroAddin.BackButtonClick()
    End Sub
    Private Sub ForwardRibbonClick()
        Globals.CalvetroAddin.ForwardButtonClick()
    End Sub
    ''' <summary>
    ''' Falls back to /Home.aspx when the add-in has no last visited menu, treating Nothing and an
    ''' empty string alike.
    ''' </summary>
    Private Sub LastVisitedMenuRibbonClick()
        If String.IsNullOrEmpty(Globals.CalvetroAddin._lastVisitedMenu) Then
            Globals.CalvetroAddin.NavigateUrlCustomFolder("/Home.aspx", "")
        Else
            Globals.CalvetroAddin.NavigateUrlCustomFolder(Globals.CalvetroAddin._lastVisitedMenu, "")
        End If
    End Sub
    Private Sub GALNENIXReportsRibbon_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) _
 Handles GALNENIXReportsRibbon.Click

        ToNavigateReports(GALNENIXReportsRibbon.SelectedItem.Tag)
    End Sub

    ''' <summary>
    ''' Codes follow RenderReportsRibbons, but Layout names do not always match the labels: 5
    ''' (Customers) opens CRM, 11 (Suppliers) opens SCM, and 10 (System) also adds Source=1.
    ''' </summary>
    Private Sub ToNavigateReports(ByVal reportEntity As Integer)
        Select Case reportEntity
            Case 1
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Documents&LayoutPanel=Report", "")
            Case 2
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=HRM&LayoutPanel=Report", "")
            Case 3
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Financial&LayoutPanel=Report", "")
            Case 4
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Logistics&LayoutPanel=Report", "")
            Case 5
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=CRM&LayoutPanel=Report", "")
            Case 6
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Workflow&LayoutPanel=Report", "")
            Case 7
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Project&LayoutPanel=Report", "")
            Case 8
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Assets&LayoutPanel=Report", "")
            Case 9
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=CashFlow&LayoutPanel=Report", "")
            Case 10
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=System&LayoutPanel=Report&Source=1", "")
            Case 11
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=SCM&LayoutPanel=Report", "")
            Case 12
                Globals.CalvetroAddin.NavigateUrlCustomFolder("/Menu.aspx?Layout=Marketing&LayoutPanel=Report", "")
        End Select
    End Sub
#End Region

#Region "Search"
    'Tag, because label might change
    Private Sub GALNENIXSearchTypeRibbon_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles GALNENIXSearchTypeRibbon.Click
        ' CInt needs the Tag to hold a number. A number with no case leaves both the selected
        ' entity and the label unchanged. The label is copied onto the gallery stored on the
        ' add-in, not onto this ribbon's GALNENIXSearchTypeRibbon. The order of the cases does not
        ' matter.
        Select Case CInt(GALNENIXSearchTypeRibbon.SelectedItem.Tag)
            ' Tag numbers here follow the Create gallery numbering: 1 resources, 2 accounts, 3
            ' requests, 4 items, 5 projects, 6 documents, 7 assets, 8 invoices, 9 opportunities,
            ' 10 quotations.
            Case 1
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Resources
                ' Each label is copied from the matching drop-down item stored on the add-in, so
                ' the gallery caption shows whatever label that item has at the moment of the
                ' click.
                Globals.CalvetroAddin._searchTypeRibbon.Label = Globals.CalvetroAddin._searchResourceRibbonDDI.Label
            Case 6
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Documents
                Globals.CalvetroAddin._searchTypeRibbon.Label = Globals.CalvetroAddin._searchDocumentsRibbonDDI.Label
            Case 2
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Accounts
                Globals.CalvetroAddin._searchTypeRibbon.Label = Globals.CalvetroAddin._searchAccountsRibbonDDI.Label
            Case 7
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Assets
                Globals.CalvetroAddin._searchTypeRibbon.Label = Globals.CalvetroAddin._searchAssetsRibbonDDI.Label
            Case 8
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Invoices
                Globals.CalvetroAddin._searchTypeRibbon.Label = Globals.CalvetroAddin._searchInvoicesRibbonDDI.Label
            Case 4
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Items
                Globals.CalvetroAddin._searchTypeRibbon.Label = Globals.CalvetroAddin._searchItemsRibbonDDI.Label
            Case 9
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Opportunities
                Globals.CalvetroAddin._searchTypeRibbon.Label = Globals.CalvetroAddin._searchOpportunitiesRibbonDDI.Label
            Case 5
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Projects
                Globals.CalvetroAddin._searchTypeRibbon.Label = Globals.CalvetroAddin._searchProjectsRibbonDDI.Label
            Case 10
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Quotations
                Globals.CalvetroAddin._searchTypeRibbon.Label = Globals.CalvetroAddin._searchQuotationsRibbonDDI.Label
            Case 3
                Globals.CalvetroAddin._selectedSearchEntity = SearchEntity.Requests
                Globals.CalvetroAddin._searchTypeRibbon.Label = Globals.CalvetroAddin._searchRequestsRibbonDDI.Label
        End Select
    End Sub
#End Region

End Class
