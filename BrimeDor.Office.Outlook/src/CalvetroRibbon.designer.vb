Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Core

Partial Class CalvetroRibbon
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim MyWorkItem0 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem1 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem2 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem3 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem4 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem5 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem6 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem7 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem8 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem9 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem10 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem11 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem12 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem13 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem14 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem15 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem16 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem17 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem18 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem19 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem20 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem21 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem22 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim MyWorkItem23 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim CreateItem0 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim CreateItem1 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim CreateItem2 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim CreateItem3 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim CreateItem4 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim CreateItem5 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim CreateItem6 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim CreateItem7 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim CreateItem8 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim CreateItem9 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem0 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem1 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem2 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem3 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem4 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem5 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem6 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem7 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem8 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem9 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem10 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim ReportsItem11 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim SearchTypeItem0 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim SearchTypeItem1 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim SearchTypeItem2 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim SearchTypeItem3 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim SearchTypeItem4 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim SearchTypeItem5 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim SearchTypeItem6 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim SearchTypeItem7 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim SearchTypeItem8 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim SearchTypeItem9 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Me.TabReadMessage = Me.Factory.CreateRibbonTab
        Me.MailItemGALNENIXAddInRibbonGroup = Me.Factory.CreateRibbonGroup
        Me.MailSaveRibbonSplitButton = Me.Factory.CreateRibbonSplitButton
        Me.MailQuickSaveRibbonButton = Me.Factory.CreateRibbonButton
        Me.MailSaveAsRibbonButton = Me.Factory.CreateRibbonButton
        Me.MailViewRibbonToggleButton = Me.Factory.CreateRibbonToggleButton
        Me.TabNewMailMessage = Me.Factory.CreateRibbonTab
        Me.NewMailItemGALNENIXAddInRibbonGroup = Me.Factory.CreateRibbonGroup
        Me.NewMailSaveOnSendRibbonToggleButton = Me.Factory.CreateRibbonToggleButton
        Me.NewMailAttachmentRibbonButton = Me.Factory.CreateRibbonButton
        Me.TabSynergy = Me.Factory.CreateRibbonTab
        Me.GALNENIXNavigationGroup = Me.Factory.CreateRibbonGroup
        Me.GALNENIXNavRibbonBack = Me.Factory.CreateRibbonButton
        Me.GALNENIXNavRibbonForward = Me.Factory.CreateRibbonButton
        Me.GALNENIXNavRibbonLastVisitedMenu = Me.Factory.CreateRibbonButton
        Me.GALNENIXMenuGroup = Me.Factory.CreateRibbonGroup
        Me.GALNENIXHomepageRibbon = Me.Factory.CreateRibbonButton
        Me.GALNENIXWorkflowRibbon = Me.Factory.CreateRibbonButton
        Me.GALNENIXMyWorkRibbon = Me.Factory.CreateRibbonGallery
        Me.GALNENIXCreateRibbon = Me.Factory.CreateRibbonGallery
        Me.GALNENIXReportsRibbon = Me.Factory.CreateRibbonGallery
        Me.GALNENIXMeRibbon = Me.Factory.CreateRibbonButton
        Me.GALNENIXActionsGroupOptions = Me.Factory.CreateRibbonGallery
        Me.GALNENIXActionsGroupDownloadContact = Me.Factory.CreateRibbonButton
        Me.GALNENIXActionsGroupOptionsEditMenu = Me.Factory.CreateRibbonButton
        Me.GALNENIXActionsGroupOptionsEditSaveSettings = Me.Factory.CreateRibbonButton
        Me.GALNENIXActionsGroupOptionsFolderSettingOverview = Me.Factory.CreateRibbonButton
        Me.GALNENIXActionsGroupOptionsWebsite = Me.Factory.CreateRibbonButton
        Me.GALNENIXActionsGroupOptionsUpdateSettings = Me.Factory.CreateRibbonButton
        Me.GALNENIXActionsGroupOptionsHelp = Me.Factory.CreateRibbonButton
        Me.GALNENIXSearchGroup = Me.Factory.CreateRibbonGroup
        Me.FindBox = Me.Factory.CreateRibbonBox
        Me.GALNENIXSearchTypeRibbon = Me.Factory.CreateRibbonGallery
        Me.GALNENIXSearchBox = Me.Factory.CreateRibbonEditBox
        Me.GALNENIXSearchGo = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroup = Me.Factory.CreateRibbonGroup
        Me.GALNENIXLinksGroupBox = Me.Factory.CreateRibbonBox
        Me.GALNENIXLinksGroupButton1 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton2 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton3 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton4 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton5 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton6 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton7 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton8 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton9 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton10 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton11 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton12 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton13 = Me.Factory.CreateRibbonButton
        Me.GALNENIXLinksGroupButton14 = Me.Factory.CreateRibbonButton
        Me.GALNENIXOptionsGroup = Me.Factory.CreateRibbonGroup
        Me.GALNENIXOptionsGroupDownloadContact = Me.Factory.CreateRibbonButton
        Me.GALNENIXOptionsGroupSettings = Me.Factory.CreateRibbonGallery
        Me.GALNENIXOptionsGroupSettingsEditMenu = Me.Factory.CreateRibbonButton
        Me.GALNENIXOptionsGroupSettingsEditSaveSettings = Me.Factory.CreateRibbonButton
        Me.GALNENIXOptionsGroupSettingsUpdateSettings = Me.Factory.CreateRibbonButton
        Me.GALNENIXOptionsGroupSettingsHelp = Me.Factory.CreateRibbonButton
        Me.GALNENIXSaveAndViewGroup = Me.Factory.CreateRibbonGroup
        Me.GALNENIXMailSaveRibbon = Me.Factory.CreateRibbonSplitButton
        Me.GALNENIXMailQuickSaveRibbon = Me.Factory.CreateRibbonButton
        Me.GALNENIXMailSaveAsRibbon = Me.Factory.CreateRibbonButton
        Me.GALNENIXMailViewRibbon = Me.Factory.CreateRibbonButton
        Me.TabHomeMail = Me.Factory.CreateRibbonTab
        Me.GALNENIXHomeMailGroup = Me.Factory.CreateRibbonGroup
        Me.HomeMailSaveRibbon = Me.Factory.CreateRibbonSplitButton
        Me.HomeMailQuickSaveRibbon = Me.Factory.CreateRibbonButton
        Me.HomeMailSaveAsRibbon = Me.Factory.CreateRibbonButton
        Me.HomeMailViewRibbon = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon1 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon2 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon3 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon4 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon5 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon6 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon7 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon8 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon9 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon10 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon11 = Me.Factory.CreateRibbonButton
        Me.GALNENIXReportsRibbon12 = Me.Factory.CreateRibbonButton
        Me.TabReadMessage.SuspendLayout()
        Me.MailItemGALNENIXAddInRibbonGroup.SuspendLayout()
        Me.TabNewMailMessage.SuspendLayout()
        Me.NewMailItemGALNENIXAddInRibbonGroup.SuspendLayout()
        Me.TabSynergy.SuspendLayout()
        Me.GALNENIXNavigationGroup.SuspendLayout()
        Me.GALNENIXMenuGroup.SuspendLayout()
        Me.GALNENIXSearchGroup.SuspendLayout()
        Me.FindBox.SuspendLayout()
        Me.GALNENIXLinksGroup.SuspendLayout()
        Me.GALNENIXLinksGroupBox.SuspendLayout()
        Me.GALNENIXOptionsGroup.SuspendLayout()
        Me.GALNENIXSaveAndViewGroup.SuspendLayout()
        Me.TabHomeMail.SuspendLayout()
        Me.GALNENIXHomeMailGroup.SuspendLayout()
        '
        'TabReadMessage
        '
        Me.TabReadMessage.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.TabReadMessage.ControlId.OfficeId = "TabReadMessage"
        Me.TabReadMessage.Groups.Add(Me.MailItemGALNENIXAddInRibbonGroup)
        Me.TabReadMessage.Label = "TabReadMessage"
        Me.TabReadMessage.Name = "TabReadMessage"
        '
        'MailItemGALNENIXAddInRibbonGroup
        '
        Me.MailItemGALNENIXAddInRibbonGroup.Items.Add(Me.MailSaveRibbonSplitButton)
        Me.MailItemGALNENIXAddInRibbonGroup.Items.Add(Me.MailViewRibbonToggleButton)
        Me.MailItemGALNENIXAddInRibbonGroup.Label = "Calvetro Synergy Enterprise"
        Me.MailItemGALNENIXAddInRibbonGroup.Name = "MailItemGALNENIXAddInRibbonGroup"
        Me.MailItemGALNENIXAddInRibbonGroup.Tag = "MailItemGALNENIXAddInRibbonGroup"
        Me.MailItemGALNENIXAddInRibbonGroup.Visible = False
        '
        'MailSaveRibbonSplitButton
        '
        Me.MailSaveRibbonSplitButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.MailSaveRibbonSplitButton.Enabled = False
        Me.MailSaveRibbonSplitButton.Items.Add(Me.MailQuickSaveRibbonButton)
        Me.MailSaveRibbonSplitButton.Items.Add(Me.MailSaveAsRibbonButton)
        Me.MailSaveRibbonSplitButton.KeyTip = "QS"
        Me.MailSaveRibbonSplitButton.Label = "Save"
        Me.MailSaveRibbonSplitButton.Name = "MailSaveRibbonSplitButton"
        Me.MailSaveRibbonSplitButton.Tag = "MailSaveRibbonSplitButton"
        Me.MailSaveRibbonSplitButton.Visible = False
        '
        'MailQuickSaveRibbonButton
        '
        Me.MailQuickSaveRibbonButton.Enabled = False
        Me.MailQuickSaveRibbonButton.Label = "Save"
        Me.MailQuickSaveRibbonButton.Name = "MailQuickSaveRibbonButton"
        Me.MailQuickSaveRibbonButton.ShowImage = True
        Me.MailQuickSaveRibbonButton.Tag = "MailQuickSaveRibbonButton"
        Me.MailQuickSaveRibbonButton.Visible = False
        '
        'MailSaveAsRibbonButton
        '
        Me.MailSaveAsRibbonButton.Enabled = False
        Me.MailSaveAsRibbonButton.Label = "Save As"
        Me.MailSaveAsRibbonButton.Name = "MailSaveAsRibbonButton"
        Me.MailSaveAsRibbonButton.ShowImage = True
        Me.MailSaveAsRibbonButton.Tag = "MailSaveAsRibbonButton"
        Me.MailSaveAsRibbonButton.Visible = False
        '
        'MailViewRibbonToggleButton
        '
        Me.MailViewRibbonToggleButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.MailViewRibbonToggleButton.Enabled = False
        Me.MailViewRibbonToggleButton.Label = "View"
        Me.MailViewRibbonToggleButton.Name = "MailViewRibbonToggleButton"
        Me.MailViewRibbonToggleButton.ShowImage = True
        Me.MailViewRibbonToggleButton.Tag = "MailViewRibbonToggleButton"
        Me.MailViewRibbonToggleButton.Visible = False
        '
        'TabNewMailMessage
        '
        Me.TabNewMailMessage.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.TabNewMailMessage.ControlId.OfficeId = "TabNewMailMessage"
        Me.TabNewMailMessage.Groups.Add(Me.NewMailItemGALNENIXAddInRibbonGroup)
        Me.TabNewMailMessage.Label = "TabNewMailMessage"
        Me.TabNewMailMessage.Name = "TabNewMailMessage"
        Me.TabNewMailMessage.Tag = "TabNewMailMessage"
        '
        'NewMailItemGALNENIXAddInRibbonGroup
        '
        Me.NewMailItemGALNENIXAddInRibbonGroup.Items.Add(Me.NewMailSaveOnSendRibbonToggleButton)
        Me.NewMailItemGALNENIXAddInRibbonGroup.Items.Add(Me.NewMailAttachmentRibbonButton)
        Me.NewMailItemGALNENIXAddInRibbonGroup.Label = "Calvetro Synergy Enterprise"
        Me.NewMailItemGALNENIXAddInRibbonGroup.Name = "NewMailItemGALNENIXAddInRibbonGroup"
        Me.NewMailItemGALNENIXAddInRibbonGroup.Tag = "NewMailItemGALNENIXAddInRibbonGroup"
        Me.NewMailItemGALNENIXAddInRibbonGroup.Visible = False
        '
        'NewMailSaveOnSendRibbonToggleButton
        '
        Me.NewMailSaveOnSendRibbonToggleButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.NewMailSaveOnSendRibbonToggleButton.Enabled = False
        Me.NewMailSaveOnSendRibbonToggleButton.Label = "Save on send"
        Me.NewMailSaveOnSendRibbonToggleButton.Name = "NewMailSaveOnSendRibbonToggleButton"
        Me.NewMailSaveOnSendRibbonToggleButton.ShowImage = True
        Me.NewMailSaveOnSendRibbonToggleButton.Visible = False
        '
        'NewMailAttachmentRibbonButton
        '
        Me.NewMailAttachmentRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.NewMailAttachmentRibbonButton.Label = "Attachment"
        Me.NewMailAttachmentRibbonButton.Name = "NewMailAttachmentRibbonButton"
        Me.NewMailAttachmentRibbonButton.ShowImage = True
        '
        'TabSynergy
        '
        Me.TabSynergy.Groups.Add(Me.GALNENIXNavigationGroup)
        Me.TabSynergy.Groups.Add(Me.GALNENIXMenuGroup)
        Me.TabSynergy.Groups.Add(Me.GALNENIXSearchGroup)
        Me.TabSynergy.Groups.Add(Me.GALNENIXLinksGroup)
        Me.TabSynergy.Groups.Add(Me.GALNENIXOptionsGroup)
        Me.TabSynergy.Groups.Add(Me.GALNENIXSaveAndViewGroup)
        Me.TabSynergy.Label = "Synergy"
        Me.TabSynergy.Name = "TabSynergy"
        '
        'GALNENIXNavigationGroup
        '
        Me.GALNENIXNavigationGroup.Items.Add(Me.GALNENIXNavRibbonBack)
        Me.GALNENIXNavigationGroup.Items.Add(Me.GALNENIXNavRibbonForward)
        Me.GALNENIXNavigationGroup.Items.Add(Me.GALNENIXNavRibbonLastVisitedMenu)
        Me.GALNENIXNavigationGroup.Label = "Calvetro Synergy Enterprise"
        Me.GALNENIXNavigationGroup.Name = "GALNENIXNavigationGroup"
        Me.GALNENIXNavigationGroup.Tag = "GALNENIXNavigationGroup"
        Me.GALNENIXNavigationGroup.Visible = False
        '
        'GALNENIXNavRibbonBack
        '
        Me.GALNENIXNavRibbonBack.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXNavRibbonBack.Label = "Back"
        Me.GALNENIXNavRibbonBack.Name = "GALNENIXNavRibbonBack"
        Me.GALNENIXNavRibbonBack.ShowImage = True
        Me.GALNENIXNavRibbonBack.Tag = "GALNENIXNavRibbonBack"
        '
        'GALNENIXNavRibbonForward
        '
        Me.GALNENIXNavRibbonForward.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXNavRibbonForward.Label = "Forward"
        Me.GALNENIXNavRibbonForward.Name = "GALNENIXNavRibbonForward"
        Me.GALNENIXNavRibbonForward.ShowImage = True
        Me.GALNENIXNavRibbonForward.Tag = "GALNENIXNavRibbonForward"
        '
        'GALNENIXNavRibbonLastVisitedMenu
        '
        Me.GALNENIXNavRibbonLastVisitedMenu.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXNavRibbonLastVisitedMenu.Label = "Last Visited Menu"
        Me.GALNENIXNavRibbonLastVisitedMenu.Name = "GALNENIXNavRibbonLastVisitedMenu"
        Me.GALNENIXNavRibbonLastVisitedMenu.ShowImage = True
        Me.GALNENIXNavRibbonLastVisitedMenu.Tag = "GALNENIXNavRibbonLastVisitedMenu"
        Me.GALNENIXNavRibbonLastVisitedMenu.Visible = False
        '
        'GALNENIXMenuGroup
        '
        Me.GALNENIXMenuGroup.Items.Add(Me.GALNENIXHomepageRibbon)
        Me.GALNENIXMenuGroup.Items.Add(Me.GALNENIXWorkflowRibbon)
        Me.GALNENIXMenuGroup.Items.Add(Me.GALNENIXMyWorkRibbon)
        Me.GALNENIXMenuGroup.Items.Add(Me.GALNENIXCreateRibbon)
        Me.GALNENIXMenuGroup.Items.Add(Me.GALNENIXReportsRibbon)
        Me.GALNENIXMenuGroup.Items.Add(Me.GALNENIXMeRibbon)
        Me.GALNENIXMenuGroup.Items.Add(Me.GALNENIXActionsGroupOptions)
        Me.GALNENIXMenuGroup.Label = "Calvetro Synergy Enterprise"
        Me.GALNENIXMenuGroup.Name = "GALNENIXMenuGroup"
        Me.GALNENIXMenuGroup.Tag = "GALNENIXMenuGroup"
        Me.GALNENIXMenuGroup.Visible = False
        '
        'GALNENIXHomepageRibbon
        '
        Me.GALNENIXHomepageRibbon.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXHomepageRibbon.Label = "HomePage"
        Me.GALNENIXHomepageRibbon.Name = "GALNENIXHomepageRibbon"
        Me.GALNENIXHomepageRibbon.ShowImage = True
        Me.GALNENIXHomepageRibbon.Tag = "GALNENIXHomepageRibbon"
        '
        'GALNENIXWorkflowRibbon
        '
        Me.GALNENIXWorkflowRibbon.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXWorkflowRibbon.Label = "Workflow"
        Me.GALNENIXWorkflowRibbon.Name = "GALNENIXWorkflowRibbon"
        Me.GALNENIXWorkflowRibbon.ShowImage = True
        Me.GALNENIXWorkflowRibbon.Tag = "GALNENIXWorkflowRibbon"
        '
        'GALNENIXMyWorkRibbon
        '
        Me.GALNENIXMyWorkRibbon.ColumnCount = 1
        Me.GALNENIXMyWorkRibbon.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXMyWorkRibbon.ItemImageSize = New System.Drawing.Size(16, 16)
        MyWorkItem0.Label = "Item0"
        MyWorkItem1.Label = "Item1"
        MyWorkItem2.Label = "Item2"
        MyWorkItem3.Label = "Item3"
        MyWorkItem4.Label = "Item4"
        MyWorkItem5.Label = "Item5"
        MyWorkItem6.Label = "Item6"
        MyWorkItem7.Label = "Item7"
        MyWorkItem8.Label = "Item8"
        MyWorkItem9.Label = "Item9"
        MyWorkItem10.Label = "Item10"
        MyWorkItem11.Label = "Item11"
        MyWorkItem12.Label = "Item12"
        MyWorkItem13.Label = "Item13"
        MyWorkItem14.Label = "Item14"
        MyWorkItem15.Label = "Item15"
        MyWorkItem16.Label = "Item16"
        MyWorkItem17.Label = "Item17"
        MyWorkItem18.Label = "Item18"
        MyWorkItem19.Label = "Item19"
        MyWorkItem20.Label = "Item20"
        MyWorkItem21.Label = "Item21"
        MyWorkItem22.Label = "Item22"
        MyWorkItem23.Label = "Item23"
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem0)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem1)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem2)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem3)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem4)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem5)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem6)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem7)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem8)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem9)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem10)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem11)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem12)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem13)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem14)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem15)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem16)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem17)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem18)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem19)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem20)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem21)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem22)
        Me.GALNENIXMyWorkRibbon.Items.Add(MyWorkItem23)
        Me.GALNENIXMyWorkRibbon.Label = "My work"
        Me.GALNENIXMyWorkRibbon.Name = "GALNENIXMyWorkRibbon"
        Me.GALNENIXMyWorkRibbon.ShowImage = True
        Me.GALNENIXMyWorkRibbon.Tag = "GALNENIXMyWorkRibbon"
        Me.GALNENIXMyWorkRibbon.Visible = False
        '
        'GALNENIXCreateRibbon
        '
        Me.GALNENIXCreateRibbon.ColumnCount = 1
        Me.GALNENIXCreateRibbon.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXCreateRibbon.ItemImageSize = New System.Drawing.Size(16, 16)
        CreateItem0.Label = "Item0"
        CreateItem1.Label = "Item1"
        CreateItem2.Label = "Item2"
        CreateItem3.Label = "Item3"
        CreateItem4.Label = "Item4"
        CreateItem5.Label = "Item5"
        CreateItem6.Label = "Item6"
        CreateItem7.Label = "Item7"
        CreateItem8.Label = "Item8"
        CreateItem9.Label = "Item9"
        Me.GALNENIXCreateRibbon.Items.Add(CreateItem0)
        Me.GALNENIXCreateRibbon.Items.Add(CreateItem1)
        Me.GALNENIXCreateRibbon.Items.Add(CreateItem2)
        Me.GALNENIXCreateRibbon.Items.Add(CreateItem3)
        Me.GALNENIXCreateRibbon.Items.Add(CreateItem4)
        Me.GALNENIXCreateRibbon.Items.Add(CreateItem5)
        Me.GALNENIXCreateRibbon.Items.Add(CreateItem6)
        Me.GALNENIXCreateRibbon.Items.Add(CreateItem7)
        Me.GALNENIXCreateRibbon.Items.Add(CreateItem8)
        Me.GALNENIXCreateRibbon.Items.Add(CreateItem9)
        Me.GALNENIXCreateRibbon.Label = "Create"
        Me.GALNENIXCreateRibbon.Name = "GALNENIXCreateRibbon"
        Me.GALNENIXCreateRibbon.ShowImage = True
        Me.GALNENIXCreateRibbon.Tag = "GALNENIXCreateRibbon"
        Me.GALNENIXCreateRibbon.Visible = False
        '
        'GALNENIXReportsRibbon
        '
        Me.GALNENIXReportsRibbon.ColumnCount = 1
        Me.GALNENIXReportsRibbon.ItemImageSize = New System.Drawing.Size(16, 16)
        ReportsItem0.Label = "Item0"
        ReportsItem1.Label = "Item1"
        ReportsItem2.Label = "Item2"
        ReportsItem3.Label = "Item3"
        ReportsItem4.Label = "Item4"
        ReportsItem5.Label = "Item5"
        ReportsItem6.Label = "Item6"
        ReportsItem7.Label = "Item7"
        ReportsItem8.Label = "Item8"
        ReportsItem9.Label = "Item9"
        ReportsItem10.Label = "Item10"
        ReportsItem11.Label = "Item11"
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem0)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem1)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem2)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem3)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem4)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem5)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem6)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem7)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem8)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem9)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem10)
        Me.GALNENIXReportsRibbon.Items.Add(ReportsItem11)
        Me.GALNENIXReportsRibbon.Label = "Reports"
        Me.GALNENIXReportsRibbon.Name = "GALNENIXReportsRibbon"
        Me.GALNENIXReportsRibbon.ShowImage = True
        Me.GALNENIXReportsRibbon.Tag = "GALNENIXReportsRibbon"
        Me.GALNENIXReportsRibbon.Visible = False
        '
        'GALNENIXMeRibbon
        '
        Me.GALNENIXMeRibbon.Label = "ME"
        Me.GALNENIXMeRibbon.Name = "GALNENIXMeRibbon"
        Me.GALNENIXMeRibbon.ShowImage = True
        Me.GALNENIXMeRibbon.Tag = "GALNENIXMeRibbon"
        '
        'GALNENIXActionsGroupOptions
        '
        Me.GALNENIXActionsGroupOptions.Buttons.Add(Me.GALNENIXActionsGroupDownloadContact)
        Me.GALNENIXActionsGroupOptions.Buttons.Add(Me.GALNENIXActionsGroupOptionsEditMenu)
        Me.GALNENIXActionsGroupOptions.Buttons.Add(Me.GALNENIXActionsGroupOptionsEditSaveSettings)
        Me.GALNENIXActionsGroupOptions.Buttons.Add(Me.GALNENIXActionsGroupOptionsFolderSettingOverview)
        Me.GALNENIXActionsGroupOptions.Buttons.Add(Me.GALNENIXActionsGroupOptionsWebsite)
        Me.GALNENIXActionsGroupOptions.Buttons.Add(Me.GALNENIXActionsGroupOptionsUpdateSettings)
        Me.GALNENIXActionsGroupOptions.Buttons.Add(Me.GALNENIXActionsGroupOptionsHelp)
        Me.GALNENIXActionsGroupOptions.Label = "Options"
        Me.GALNENIXActionsGroupOptions.Name = "GALNENIXActionsGroupOptions"
        Me.GALNENIXActionsGroupOptions.ShowImage = True
        Me.GALNENIXActionsGroupOptions.Tag = "GALNENIXActionsGroupOptions"
        Me.GALNENIXActionsGroupOptions.Visible = False
        '
        'GALNENIXActionsGroupDownloadContact
        '
        Me.GALNENIXActionsGroupDownloadContact.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXActionsGroupDownloadContact.Label = "Download Contacts"
        Me.GALNENIXActionsGroupDownloadContact.Name = "GALNENIXActionsGroupDownloadContact"
        Me.GALNENIXActionsGroupDownloadContact.ShowImage = True
        Me.GALNENIXActionsGroupDownloadContact.Tag = "GALNENIXActionsGroupDownloadContact"
        Me.GALNENIXActionsGroupDownloadContact.Visible = False
        '
        'GALNENIXActionsGroupOptionsEditMenu
        '
        Me.GALNENIXActionsGroupOptionsEditMenu.Label = "Edit Menu"
        Me.GALNENIXActionsGroupOptionsEditMenu.Name = "GALNENIXActionsGroupOptionsEditMenu"
        Me.GALNENIXActionsGroupOptionsEditMenu.ShowImage = True
        Me.GALNENIXActionsGroupOptionsEditMenu.Tag = "GALNENIXActionsGroupOptionsEditMenu"
        Me.GALNENIXActionsGroupOptionsEditMenu.Visible = False
        '
        'GALNENIXActionsGroupOptionsEditSaveSettings
        '
        Me.GALNENIXActionsGroupOptionsEditSaveSettings.Label = "Edit Save Settings"
        Me.GALNENIXActionsGroupOptionsEditSaveSettings.Name = "GALNENIXActionsGroupOptionsEditSaveSettings"
        Me.GALNENIXActionsGroupOptionsEditSaveSettings.ShowImage = True
        Me.GALNENIXActionsGroupOptionsEditSaveSettings.Tag = "GALNENIXActionsGroupOptionsEditSaveSettings"
        Me.GALNENIXActionsGroupOptionsEditSaveSettings.Visible = False
        '
        'GALNENIXActionsGroupOptionsFolderSettingOverview
        '
        Me.GALNENIXActionsGroupOptionsFolderSettingOverview.Label = "Folder autosave"
        Me.GALNENIXActionsGroupOptionsFolderSettingOverview.Name = "GALNENIXActionsGroupOptionsFolderSettingOverview"
        Me.GALNENIXActionsGroupOptionsFolderSettingOverview.ShowImage = True
        Me.GALNENIXActionsGroupOptionsFolderSettingOverview.Tag = "GALNENIXActionsGroupOptionsFolderSettingOverview"
        Me.GALNENIXActionsGroupOptionsFolderSettingOverview.Visible = False
        '
        'GALNENIXActionsGroupOptionsWebsite
        '
        Me.GALNENIXActionsGroupOptionsWebsite.Label = "Website"
        Me.GALNENIXActionsGroupOptionsWebsite.Name = "GALNENIXActionsGroupOptionsWebsite"
        Me.GALNENIXActionsGroupOptionsWebsite.Tag = "GALNENIXActionsGroupOptionsWebsite"
        Me.GALNENIXActionsGroupOptionsWebsite.Visible = False
        '
        'GALNENIXActionsGroupOptionsUpdateSettings
        '
        Me.GALNENIXActionsGroupOptionsUpdateSettings.Label = "Update Settings"
        Me.GALNENIXActionsGroupOptionsUpdateSettings.Name = "GALNENIXActionsGroupOptionsUpdateSettings"
        Me.GALNENIXActionsGroupOptionsUpdateSettings.ShowImage = True
        Me.GALNENIXActionsGroupOptionsUpdateSettings.Tag = "GALNENIXActionsGroupOptionsUpdateSettings"
        Me.GALNENIXActionsGroupOptionsUpdateSettings.Visible = False
        '
        'GALNENIXActionsGroupOptionsHelp
        '
        Me.GALNENIXActionsGroupOptionsHelp.Label = "Help"
        Me.GALNENIXActionsGroupOptionsHelp.Name = "GALNENIXActionsGroupOptionsHelp"
        Me.GALNENIXActionsGroupOptionsHelp.ShowImage = True
        Me.GALNENIXActionsGroupOptionsHelp.Tag = "GALNENIXActionsGroupOptionsHelp"
        Me.GALNENIXActionsGroupOptionsHelp.Visible = False
        '
        'GALNENIXSearchGroup
        '
        Me.GALNENIXSearchGroup.Items.Add(Me.FindBox)
        Me.GALNENIXSearchGroup.Label = "Calvetro Synergy Enterprise"
        Me.GALNENIXSearchGroup.Name = "GALNENIXSearchGroup"
        Me.GALNENIXSearchGroup.Tag = "GALNENIXSearchGroup"
        Me.GALNENIXSearchGroup.Visible = False
        '
        'FindBox
        '
        Me.FindBox.Items.Add(Me.GALNENIXSearchTypeRibbon)
        Me.FindBox.Items.Add(Me.GALNENIXSearchBox)
        Me.FindBox.Items.Add(Me.GALNENIXSearchGo)
        Me.FindBox.Name = "FindBox"
        '
        'GALNENIXSearchTypeRibbon
        '
        Me.GALNENIXSearchTypeRibbon.ColumnCount = 1
        SearchTypeItem0.Label = "Item0"
        SearchTypeItem1.Label = "Item1"
        SearchTypeItem2.Label = "Item2"
        SearchTypeItem3.Label = "Item3"
        SearchTypeItem4.Label = "Item4"
        SearchTypeItem5.Label = "Item5"
        SearchTypeItem6.Label = "Item6"
        SearchTypeItem7.Label = "Item7"
        SearchTypeItem8.Label = "Item8"
        SearchTypeItem9.Label = "Item9"
        Me.GALNENIXSearchTypeRibbon.Items.Add(SearchTypeItem0)
        Me.GALNENIXSearchTypeRibbon.Items.Add(SearchTypeItem1)
        Me.GALNENIXSearchTypeRibbon.Items.Add(SearchTypeItem2)
        Me.GALNENIXSearchTypeRibbon.Items.Add(SearchTypeItem3)
        Me.GALNENIXSearchTypeRibbon.Items.Add(SearchTypeItem4)
        Me.GALNENIXSearchTypeRibbon.Items.Add(SearchTypeItem5)
        Me.GALNENIXSearchTypeRibbon.Items.Add(SearchTypeItem6)
        Me.GALNENIXSearchTypeRibbon.Items.Add(SearchTypeItem7)
        Me.GALNENIXSearchTypeRibbon.Items.Add(SearchTypeItem8)
        Me.GALNENIXSearchTypeRibbon.Items.Add(SearchTypeItem9)
        Me.GALNENIXSearchTypeRibbon.Label = "Last Search Entity"
        Me.GALNENIXSearchTypeRibbon.Name = "GALNENIXSearchTypeRibbon"
        Me.GALNENIXSearchTypeRibbon.Tag = "GALNENIXSearchTypeRibbon"
        '
        'GALNENIXSearchBox
        '
        Me.GALNENIXSearchBox.Label = " "
        Me.GALNENIXSearchBox.MaxLength = 200
        Me.GALNENIXSearchBox.Name = "GALNENIXSearchBox"
        Me.GALNENIXSearchBox.ShowLabel = False
        Me.GALNENIXSearchBox.SizeString = "Search by keywords or code  "
        Me.GALNENIXSearchBox.Tag = "GALNENIXSearchBox"
        Me.GALNENIXSearchBox.Text = Nothing
        '
        'GALNENIXSearchGo
        '
        Me.GALNENIXSearchGo.Label = "GO"
        Me.GALNENIXSearchGo.Name = "GALNENIXSearchGo"
        Me.GALNENIXSearchGo.Tag = "GALNENIXSearchGo"
        '
        'GALNENIXLinksGroup
        '
        Me.GALNENIXLinksGroup.Items.Add(Me.GALNENIXLinksGroupBox)
        Me.GALNENIXLinksGroup.Label = "(link)Calvetro Synergy Enterprise"
        Me.GALNENIXLinksGroup.Name = "GALNENIXLinksGroup"
        Me.GALNENIXLinksGroup.Tag = "GALNENIXLinksGroup"
        Me.GALNENIXLinksGroup.Visible = False
        '
        'GALNENIXLinksGroupBox
        '
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton1)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton2)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton3)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton4)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton5)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton6)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton7)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton8)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton9)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton10)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton11)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton12)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton13)
        Me.GALNENIXLinksGroupBox.Items.Add(Me.GALNENIXLinksGroupButton14)
        Me.GALNENIXLinksGroupBox.Name = "GALNENIXLinksGroupBox"
        '
        'GALNENIXLinksGroupButton1
        '
        Me.GALNENIXLinksGroupButton1.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton1.Label = "GALNENIXMailQuickSaveRibbon"
        Me.GALNENIXLinksGroupButton1.Name = "GALNENIXLinksGroupButton1"
        Me.GALNENIXLinksGroupButton1.ShowImage = True
        Me.GALNENIXLinksGroupButton1.Visible = False
        '
        'GALNENIXLinksGroupButton2
        '
        Me.GALNENIXLinksGroupButton2.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton2.Label = "GALNENIXMailSaveAsRibbon"
        Me.GALNENIXLinksGroupButton2.Name = "GALNENIXLinksGroupButton2"
        Me.GALNENIXLinksGroupButton2.ShowImage = True
        Me.GALNENIXLinksGroupButton2.Visible = False
        '
        'GALNENIXLinksGroupButton3
        '
        Me.GALNENIXLinksGroupButton3.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton3.Label = "Button3"
        Me.GALNENIXLinksGroupButton3.Name = "GALNENIXLinksGroupButton3"
        Me.GALNENIXLinksGroupButton3.ShowImage = True
        Me.GALNENIXLinksGroupButton3.Visible = False
        '
        'GALNENIXLinksGroupButton4
        '
        Me.GALNENIXLinksGroupButton4.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton4.Label = "Button4"
        Me.GALNENIXLinksGroupButton4.Name = "GALNENIXLinksGroupButton4"
        Me.GALNENIXLinksGroupButton4.ShowImage = True
        Me.GALNENIXLinksGroupButton4.Visible = False
        '
        'GALNENIXLinksGroupButton5
        '
        Me.GALNENIXLinksGroupButton5.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton5.Label = "Button5"
        Me.GALNENIXLinksGroupButton5.Name = "GALNENIXLinksGroupButton5"
        Me.GALNENIXLinksGroupButton5.ShowImage = True
        Me.GALNENIXLinksGroupButton5.Visible = False
        '
        'GALNENIXLinksGroupButton6
        '
        Me.GALNENIXLinksGroupButton6.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton6.Label = "Button6"
        Me.GALNENIXLinksGroupButton6.Name = "GALNENIXLinksGroupButton6"
        Me.GALNENIXLinksGroupButton6.ShowImage = True
        Me.GALNENIXLinksGroupButton6.Visible = False
        '
        'GALNENIXLinksGroupButton7
        '
        Me.GALNENIXLinksGroupButton7.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton7.Label = "Button7"
        Me.GALNENIXLinksGroupButton7.Name = "GALNENIXLinksGroupButton7"
        Me.GALNENIXLinksGroupButton7.ShowImage = True
        Me.GALNENIXLinksGroupButton7.Visible = False
        '
        'GALNENIXLinksGroupButton8
        '
        Me.GALNENIXLinksGroupButton8.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton8.Label = "Button8"
        Me.GALNENIXLinksGroupButton8.Name = "GALNENIXLinksGroupButton8"
        Me.GALNENIXLinksGroupButton8.ShowImage = True
        Me.GALNENIXLinksGroupButton8.Visible = False
        '
        'GALNENIXLinksGroupButton9
        '
        Me.GALNENIXLinksGroupButton9.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton9.Label = "Button9"
        Me.GALNENIXLinksGroupButton9.Name = "GALNENIXLinksGroupButton9"
        Me.GALNENIXLinksGroupButton9.ShowImage = True
        Me.GALNENIXLinksGroupButton9.Visible = False
        '
        'GALNENIXLinksGroupButton10
        '
        Me.GALNENIXLinksGroupButton10.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton10.Label = "Button10"
        Me.GALNENIXLinksGroupButton10.Name = "GALNENIXLinksGroupButton10"
        Me.GALNENIXLinksGroupButton10.ShowImage = True
        Me.GALNENIXLinksGroupButton10.Visible = False
        '
        'GALNENIXLinksGroupButton11
        '
        Me.GALNENIXLinksGroupButton11.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton11.Label = "Button11"
        Me.GALNENIXLinksGroupButton11.Name = "GALNENIXLinksGroupButton11"
        Me.GALNENIXLinksGroupButton11.ShowImage = True
        Me.GALNENIXLinksGroupButton11.Visible = False
        '
        'GALNENIXLinksGroupButton12
        '
        Me.GALNENIXLinksGroupButton12.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton12.Label = "Button12"
        Me.GALNENIXLinksGroupButton12.Name = "GALNENIXLinksGroupButton12"
        Me.GALNENIXLinksGroupButton12.ShowImage = True
        Me.GALNENIXLinksGroupButton12.Visible = False
        '
        'GALNENIXLinksGroupButton13
        '
        Me.GALNENIXLinksGroupButton13.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton13.Label = "Button13"
        Me.GALNENIXLinksGroupButton13.Name = "GALNENIXLinksGroupButton13"
        Me.GALNENIXLinksGroupButton13.ShowImage = True
        Me.GALNENIXLinksGroupButton13.Visible = False
        '
        'GALNENIXLinksGroupButton14
        '
        Me.GALNENIXLinksGroupButton14.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXLinksGroupButton14.Label = "Button14"
        Me.GALNENIXLinksGroupButton14.Name = "GALNENIXLinksGroupButton14"
        Me.GALNENIXLinksGroupButton14.ShowImage = True
        Me.GALNENIXLinksGroupButton14.Visible = False
        '
        'GALNENIXOptionsGroup
        '
        Me.GALNENIXOptionsGroup.Items.Add(Me.GALNENIXOptionsGroupDownloadContact)
        Me.GALNENIXOptionsGroup.Items.Add(Me.GALNENIXOptionsGroupSettings)
        Me.GALNENIXOptionsGroup.Label = "(Settings)Calvetro Synergy Enterprise"
        Me.GALNENIXOptionsGroup.Name = "GALNENIXOptionsGroup"
        Me.GALNENIXOptionsGroup.Tag = "GALNENIXOptionsGroup"
        Me.GALNENIXOptionsGroup.Visible = False
        '
        'GALNENIXOptionsGroupDownloadContact
        '
        Me.GALNENIXOptionsGroupDownloadContact.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXOptionsGroupDownloadContact.Label = "Download Contacts"
        Me.GALNENIXOptionsGroupDownloadContact.Name = "GALNENIXOptionsGroupDownloadContact"
        Me.GALNENIXOptionsGroupDownloadContact.ShowImage = True
        Me.GALNENIXOptionsGroupDownloadContact.Visible = False
        '
        'GALNENIXOptionsGroupSettings
        '
        Me.GALNENIXOptionsGroupSettings.Buttons.Add(Me.GALNENIXOptionsGroupSettingsEditMenu)
        Me.GALNENIXOptionsGroupSettings.Buttons.Add(Me.GALNENIXOptionsGroupSettingsEditSaveSettings)
        Me.GALNENIXOptionsGroupSettings.Buttons.Add(Me.GALNENIXOptionsGroupSettingsUpdateSettings)
        Me.GALNENIXOptionsGroupSettings.Buttons.Add(Me.GALNENIXOptionsGroupSettingsHelp)
        Me.GALNENIXOptionsGroupSettings.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXOptionsGroupSettings.Label = "Settings"
        Me.GALNENIXOptionsGroupSettings.Name = "GALNENIXOptionsGroupSettings"
        Me.GALNENIXOptionsGroupSettings.ShowImage = True
        Me.GALNENIXOptionsGroupSettings.Visible = False
        '
        'GALNENIXOptionsGroupSettingsEditMenu
        '
        Me.GALNENIXOptionsGroupSettingsEditMenu.Label = "Edit Menu"
        Me.GALNENIXOptionsGroupSettingsEditMenu.Name = "GALNENIXOptionsGroupSettingsEditMenu"
        Me.GALNENIXOptionsGroupSettingsEditMenu.ShowImage = True
        Me.GALNENIXOptionsGroupSettingsEditMenu.Tag = "GALNENIXOptionsGroupSettingsEditMenu"
        Me.GALNENIXOptionsGroupSettingsEditMenu.Visible = False
        '
        'GALNENIXOptionsGroupSettingsEditSaveSettings
        '
        Me.GALNENIXOptionsGroupSettingsEditSaveSettings.Label = "Edit Save Settings"
        Me.GALNENIXOptionsGroupSettingsEditSaveSettings.Name = "GALNENIXOptionsGroupSettingsEditSaveSettings"
        Me.GALNENIXOptionsGroupSettingsEditSaveSettings.ShowImage = True
        Me.GALNENIXOptionsGroupSettingsEditSaveSettings.Tag = "GALNENIXOptionsGroupSettingsEditSaveSettings"
        Me.GALNENIXOptionsGroupSettingsEditSaveSettings.Visible = False
        '
        'GALNENIXOptionsGroupSettingsUpdateSettings
        '
        Me.GALNENIXOptionsGroupSettingsUpdateSettings.Label = "Update Settings"
        Me.GALNENIXOptionsGroupSettingsUpdateSettings.Name = "GALNENIXOptionsGroupSettingsUpdateSettings"
        Me.GALNENIXOptionsGroupSettingsUpdateSettings.ShowImage = True
        Me.GALNENIXOptionsGroupSettingsUpdateSettings.Tag = "GALNENIXOptionsGroupSettingsUpdateSettings"
        Me.GALNENIXOptionsGroupSettingsUpdateSettings.Visible = False
        '
        'GALNENIXOptionsGroupSettingsHelp
        '
        Me.GALNENIXOptionsGroupSettingsHelp.Label = "Help"
        Me.GALNENIXOptionsGroupSettingsHelp.Name = "GALNENIXOptionsGroupSettingsHelp"
        Me.GALNENIXOptionsGroupSettingsHelp.ShowImage = True
        Me.GALNENIXOptionsGroupSettingsHelp.Tag = "GALNENIXOptionsGroupSettingsHelp"
        Me.GALNENIXOptionsGroupSettingsHelp.Visible = False
        '
        'GALNENIXSaveAndViewGroup
        '
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.GALNENIXMailSaveRibbon)
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.GALNENIXMailViewRibbon)
        Me.GALNENIXSaveAndViewGroup.Label = "Save and View"
        Me.GALNENIXSaveAndViewGroup.Name = "GALNENIXSaveAndViewGroup"
        Me.GALNENIXSaveAndViewGroup.Tag = "GALNENIXSaveAndViewGroup"
        '
        'GALNENIXMailSaveRibbon
        '
        Me.GALNENIXMailSaveRibbon.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXMailSaveRibbon.Enabled = False
        Me.GALNENIXMailSaveRibbon.Items.Add(Me.GALNENIXMailQuickSaveRibbon)
        Me.GALNENIXMailSaveRibbon.Items.Add(Me.GALNENIXMailSaveAsRibbon)
        Me.GALNENIXMailSaveRibbon.KeyTip = "QS"
        Me.GALNENIXMailSaveRibbon.Label = "Save"
        Me.GALNENIXMailSaveRibbon.Name = "GALNENIXMailSaveRibbon"
        Me.GALNENIXMailSaveRibbon.Tag = "GALNENIXMailSaveRibbon"
        Me.GALNENIXMailSaveRibbon.Visible = False
        '
        'GALNENIXMailQuickSaveRibbon
        '
        Me.GALNENIXMailQuickSaveRibbon.Enabled = False
        Me.GALNENIXMailQuickSaveRibbon.Label = "Save"
        Me.GALNENIXMailQuickSaveRibbon.Name = "GALNENIXMailQuickSaveRibbon"
        Me.GALNENIXMailQuickSaveRibbon.ShowImage = True
        Me.GALNENIXMailQuickSaveRibbon.Tag = "HomeMailQuickSaveRibbon"
        Me.GALNENIXMailQuickSaveRibbon.Visible = False
        '
        'GALNENIXMailSaveAsRibbon
        '
        Me.GALNENIXMailSaveAsRibbon.Enabled = False
        Me.GALNENIXMailSaveAsRibbon.Label = "Save As"
        Me.GALNENIXMailSaveAsRibbon.Name = "GALNENIXMailSaveAsRibbon"
        Me.GALNENIXMailSaveAsRibbon.ShowImage = True
        Me.GALNENIXMailSaveAsRibbon.Tag = "HomeMailSaveAsRibbon"
        Me.GALNENIXMailSaveAsRibbon.Visible = False
        '
        'GALNENIXMailViewRibbon
        '
        Me.GALNENIXMailViewRibbon.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXMailViewRibbon.Enabled = False
        Me.GALNENIXMailViewRibbon.Label = "View"
        Me.GALNENIXMailViewRibbon.Name = "GALNENIXMailViewRibbon"
        Me.GALNENIXMailViewRibbon.ShowImage = True
        Me.GALNENIXMailViewRibbon.Tag = "GALNENIXMailViewRibbon"
        Me.GALNENIXMailViewRibbon.Visible = False
        '
        'TabHomeMail
        '
        Me.TabHomeMail.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.TabHomeMail.ControlId.OfficeId = "TabMail"
        Me.TabHomeMail.Groups.Add(Me.GALNENIXHomeMailGroup)
        Me.TabHomeMail.Label = "TabMail"
        Me.TabHomeMail.Name = "TabHomeMail"
        Me.TabHomeMail.Tag = "TabHomeMail"
        '
        'GALNENIXHomeMailGroup
        '
        Me.GALNENIXHomeMailGroup.Items.Add(Me.HomeMailSaveRibbon)
        Me.GALNENIXHomeMailGroup.Items.Add(Me.HomeMailViewRibbon)
        Me.GALNENIXHomeMailGroup.Label = "Calvetro Synergy Enterprise"
        Me.GALNENIXHomeMailGroup.Name = "GALNENIXHomeMailGroup"
        Me.GALNENIXHomeMailGroup.Tag = "GALNENIXHomeMailGroup"
        Me.GALNENIXHomeMailGroup.Visible = False
        '
        'HomeMailSaveRibbon
        '
        Me.HomeMailSaveRibbon.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.HomeMailSaveRibbon.Enabled = False
        Me.HomeMailSaveRibbon.Items.Add(Me.HomeMailQuickSaveRibbon)
        Me.HomeMailSaveRibbon.Items.Add(Me.HomeMailSaveAsRibbon)
        Me.HomeMailSaveRibbon.KeyTip = "QS"
        Me.HomeMailSaveRibbon.Label = "Save"
        Me.HomeMailSaveRibbon.Name = "HomeMailSaveRibbon"
        Me.HomeMailSaveRibbon.Tag = "HomeMailSaveRibbon"
        Me.HomeMailSaveRibbon.Visible = False
        '
        'HomeMailQuickSaveRibbon
        '
        Me.HomeMailQuickSaveRibbon.Enabled = False
        Me.HomeMailQuickSaveRibbon.Label = "Save"
        Me.HomeMailQuickSaveRibbon.Name = "HomeMailQuickSaveRibbon"
        Me.HomeMailQuickSaveRibbon.ShowImage = True
        Me.HomeMailQuickSaveRibbon.Tag = "HomeMailQuickSaveRibbon"
        Me.HomeMailQuickSaveRibbon.Visible = False
        '
        'HomeMailSaveAsRibbon
        '
        Me.HomeMailSaveAsRibbon.Enabled = False
        Me.HomeMailSaveAsRibbon.Label = "Save As"
        Me.HomeMailSaveAsRibbon.Name = "HomeMailSaveAsRibbon"
        Me.HomeMailSaveAsRibbon.ShowImage = True
        Me.HomeMailSaveAsRibbon.Tag = "HomeMailSaveAsRibbon"
        Me.HomeMailSaveAsRibbon.Visible = False
        '
        'HomeMailViewRibbon
        '
        Me.HomeMailViewRibbon.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.HomeMailViewRibbon.Enabled = False
        Me.HomeMailViewRibbon.Label = "View"
        Me.HomeMailViewRibbon.Name = "HomeMailViewRibbon"
        Me.HomeMailViewRibbon.ShowImage = True
        Me.HomeMailViewRibbon.Tag = "HomeMailViewRibbon"
        Me.HomeMailViewRibbon.Visible = False
        '
        'GALNENIXReportsRibbon1
        '
        Me.GALNENIXReportsRibbon1.Label = "GALNENIXMailQuickSaveRibbon"
        Me.GALNENIXReportsRibbon1.Name = "GALNENIXReportsRibbon1"
        Me.GALNENIXReportsRibbon1.Tag = "GALNENIXReportsRibbon1"
        Me.GALNENIXReportsRibbon1.Visible = False
        '
        'GALNENIXReportsRibbon2
        '
        Me.GALNENIXReportsRibbon2.Label = "GALNENIXMailSaveAsRibbon"
        Me.GALNENIXReportsRibbon2.Name = "GALNENIXReportsRibbon2"
        Me.GALNENIXReportsRibbon2.Tag = "GALNENIXReportsRibbon2"
        Me.GALNENIXReportsRibbon2.Visible = False
        '
        'GALNENIXReportsRibbon3
        '
        Me.GALNENIXReportsRibbon3.Label = "Button3"
        Me.GALNENIXReportsRibbon3.Name = "GALNENIXReportsRibbon3"
        Me.GALNENIXReportsRibbon3.Tag = "GALNENIXReportsRibbon3"
        Me.GALNENIXReportsRibbon3.Visible = False
        '
        'GALNENIXReportsRibbon4
        '
        Me.GALNENIXReportsRibbon4.Label = "Button4"
        Me.GALNENIXReportsRibbon4.Name = "GALNENIXReportsRibbon4"
        Me.GALNENIXReportsRibbon4.Tag = "GALNENIXReportsRibbon4"
        Me.GALNENIXReportsRibbon4.Visible = False
        '
        'GALNENIXReportsRibbon5
        '
        Me.GALNENIXReportsRibbon5.Label = "Button5"
        Me.GALNENIXReportsRibbon5.Name = "GALNENIXReportsRibbon5"
        Me.GALNENIXReportsRibbon5.Tag = "GALNENIXReportsRibbon5"
        Me.GALNENIXReportsRibbon5.Visible = False
        '
        'GALNENIXReportsRibbon6
        '
        Me.GALNENIXReportsRibbon6.Label = "Button6"
        Me.GALNENIXReportsRibbon6.Name = "GALNENIXReportsRibbon6"
        Me.GALNENIXReportsRibbon6.Tag = "GALNENIXReportsRibbon6"
        Me.GALNENIXReportsRibbon6.Visible = False
        '
        'GALNENIXReportsRibbon7
        '
        Me.GALNENIXReportsRibbon7.Label = "Button7"
        Me.GALNENIXReportsRibbon7.Name = "GALNENIXReportsRibbon7"
        Me.GALNENIXReportsRibbon7.Tag = "GALNENIXReportsRibbon7"
        Me.GALNENIXReportsRibbon7.Visible = False
        '
        'GALNENIXReportsRibbon8
        '
        Me.GALNENIXReportsRibbon8.Label = "Button8"
        Me.GALNENIXReportsRibbon8.Name = "GALNENIXReportsRibbon8"
        Me.GALNENIXReportsRibbon8.Tag = "GALNENIXReportsRibbon8"
        Me.GALNENIXReportsRibbon8.Visible = False
        '
        'GALNENIXReportsRibbon9
        '
        Me.GALNENIXReportsRibbon9.Label = "Button9"
        Me.GALNENIXReportsRibbon9.Name = "GALNENIXReportsRibbon9"
        Me.GALNENIXReportsRibbon9.Tag = "GALNENIXReportsRibbon9"
        Me.GALNENIXReportsRibbon9.Visible = False
        '
        'GALNENIXReportsRibbon10
        '
        Me.GALNENIXReportsRibbon10.Label = "Button10"
        Me.GALNENIXReportsRibbon10.Name = "GALNENIXReportsRibbon10"
        Me.GALNENIXReportsRibbon10.Tag = "GALNENIXReportsRibbon10"
        Me.GALNENIXReportsRibbon10.Visible = False
        '
        'GALNENIXReportsRibbon11
        '
        Me.GALNENIXReportsRibbon11.Label = "Button11"
        Me.GALNENIXReportsRibbon11.Name = "GALNENIXReportsRibbon11"
        Me.GALNENIXReportsRibbon11.Tag = "GALNENIXReportsRibbon11"
        Me.GALNENIXReportsRibbon11.Visible = False
        '
        'GALNENIXReportsRibbon12
        '
        Me.GALNENIXReportsRibbon12.Label = "Button12"
        Me.GALNENIXReportsRibbon12.Name = "GALNENIXReportsRibbon12"
        Me.GALNENIXReportsRibbon12.Tag = "GALNENIXReportsRibbon12"
        Me.GALNENIXReportsRibbon12.Visible = False
        '
        'CalvetroRibbon
        '
        Me.Name = "CalvetroRibbon"
        Me.RibbonType = "Microsoft.Outlook.Appointment, Microsoft.Outlook.Mail.Compose, Microsoft.Outlook.Mail.Read, Microsoft.Outlook.MeetingRequest.Read, Microsoft.Outlook.MeetingRequest.Send, Microsoft.Outlook.Explorer"
        Me.Tabs.Add(Me.TabReadMessage)
        Me.Tabs.Add(Me.TabNewMailMessage)
        Me.Tabs.Add(Me.TabSynergy)
        Me.Tabs.Add(Me.TabHomeMail)
        Me.TabReadMessage.ResumeLayout(False)
        Me.TabReadMessage.PerformLayout()
        Me.MailItemGALNENIXAddInRibbonGroup.ResumeLayout(False)
        Me.MailItemGALNENIXAddInRibbonGroup.PerformLayout()
        Me.TabNewMailMessage.ResumeLayout(False)
        Me.TabNewMailMessage.PerformLayout()
        Me.NewMailItemGALNENIXAddInRibbonGroup.ResumeLayout(False)
        Me.NewMailItemGALNENIXAddInRibbonGroup.PerformLayout()
        Me.TabSynergy.ResumeLayout(False)
        Me.TabSynergy.PerformLayout()
        Me.GALNENIXNavigationGroup.ResumeLayout(False)
        Me.GALNENIXNavigationGroup.PerformLayout()
        Me.GALNENIXMenuGroup.ResumeLayout(False)
        Me.GALNENIXMenuGroup.PerformLayout()
        Me.GALNENIXSearchGroup.ResumeLayout(False)
        Me.GALNENIXSearchGroup.PerformLayout()
        Me.FindBox.ResumeLayout(False)
        Me.FindBox.PerformLayout()
        Me.GALNENIXLinksGroup.ResumeLayout(False)
        Me.GALNENIXLinksGroup.PerformLayout()
        Me.GALNENIXLinksGroupBox.ResumeLayout(False)
        Me.GALNENIXLinksGroupBox.PerformLayout()
        Me.GALNENIXOptionsGroup.ResumeLayout(False)
        Me.GALNENIXOptionsGroup.PerformLayout()
        Me.GALNENIXSaveAndViewGroup.ResumeLayout(False)
        Me.GALNENIXSaveAndViewGroup.PerformLayout()
        Me.TabHomeMail.ResumeLayout(False)
        Me.TabHomeMail.PerformLayout()
        Me.GALNENIXHomeMailGroup.ResumeLayout(False)
        Me.GALNENIXHomeMailGroup.PerformLayout()

    End Sub

    ''' <summary>
    ''' Hoofdtab dat als eerste in het lint wordt geladen, en altijd te zien is 
    ''' </summary>
    ''' <remarks>
    ''' Voor elk MailItem op te slaan en bekijken in  Synergy
    ''' </remarks>
    Friend WithEvents TabReadMessage As Microsoft.Office.Tools.Ribbon.RibbonTab

    '''<summary>
    ''' Groep voor het lezen van een email record 
    ''' </summary>
    ''' <remarks>
    ''' Een email wordt hier opgehaal en weergegeven
    ''' </remarks>
    Friend WithEvents MailItemGALNENIXAddInRibbonGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup

    '''<summary>
    ''' Groep voor het opslaan van records gekoppeld aan mailitem 
    ''' </summary>
    ''' <remarks>
    ''' De toggle button laat aan de gebruiker zien of het opslaan automatisch gebeurd.
    ''' </remarks>
    Friend WithEvents MailSaveRibbonSplitButton As Microsoft.Office.Tools.Ribbon.RibbonSplitButton

    ''' <summary>
    ''' Quick save van een email bericht
    ''' </summary>
    ''' <remarks>
    ''' Opslaan op basis van de eerder geconfigureerd opslaginstellingen.
    ''' </remarks>
    Friend WithEvents MailQuickSaveRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents MailSaveAsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    ''' <summary>
    ''' Bekijken gekoppeld document / item.
    ''' </summary>
    ''' <remarks>
    ''' Het opgehaalde document, wordt in Synergy geopend.
    ''' </remarks>
    Friend WithEvents MailViewRibbonToggleButton As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents TabNewMailMessage As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents NewMailItemGALNENIXAddInRibbonGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents TabSynergy As Microsoft.Office.Tools.Ribbon.RibbonTab

    ''' <summary>
    ''' Groep voor Search
    ''' </summary>
    Friend WithEvents GALNENIXSearchGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup

    ''' <remarks>
    ''' Gaat zoeken.
    ''' </remarks>
    Friend WithEvents GALNENIXSearchGo As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents FindBox As Microsoft.Office.Tools.Ribbon.RibbonBox
    Friend WithEvents GALNENIXSearchBox As Microsoft.Office.Tools.Ribbon.RibbonEditBox
    Friend WithEvents GALNENIXSearchTypeRibbon As Microsoft.Office.Tools.Ribbon.RibbonGallery
    Friend WithEvents GALNENIXMenuGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents GALNENIXMyWorkRibbon As Microsoft.Office.Tools.Ribbon.RibbonGallery
    Friend WithEvents GALNENIXCreateRibbon As Microsoft.Office.Tools.Ribbon.RibbonGallery
    Friend WithEvents GALNENIXLinksGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents GALNENIXLinksGroupBox As Microsoft.Office.Tools.Ribbon.RibbonBox
    Friend WithEvents GALNENIXLinksGroupButton14 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton13 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton10 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton11 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton12 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton9 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton5 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton6 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton7 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton8 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton2 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton3 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXLinksGroupButton4 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXOptionsGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents GALNENIXOptionsGroupSettings As Microsoft.Office.Tools.Ribbon.RibbonGallery
    Friend WithEvents GALNENIXOptionsGroupSettingsEditMenu As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXOptionsGroupSettingsEditSaveSettings As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXActionsGroupOptionsFolderSettingOverview As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXOptionsGroupSettingsUpdateSettings As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXOptionsGroupSettingsHelp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXOptionsGroupDownloadContact As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents TabHomeMail As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents GALNENIXHomeMailGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents HomeMailSaveRibbon As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents HomeMailQuickSaveRibbon As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents HomeMailSaveAsRibbon As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents HomeMailViewRibbon As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXNavigationGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents GALNENIXNavRibbonForward As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXNavRibbonLastVisitedMenu As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXNavRibbonBack As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXWorkflowRibbon As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXHomepageRibbon As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXActionsGroupDownloadContact As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXActionsGroupOptions As Microsoft.Office.Tools.Ribbon.RibbonGallery
    Friend WithEvents GALNENIXActionsGroupOptionsEditMenu As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXActionsGroupOptionsEditSaveSettings As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXActionsGroupOptionsUpdateSettings As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXActionsGroupOptionsHelp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon As Microsoft.Office.Tools.Ribbon.RibbonGallery
    Friend WithEvents GALNENIXReportsRibbon1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon2 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon3 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon4 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon5 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon6 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon7 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon8 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon9 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon10 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon11 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXReportsRibbon12 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXMeRibbon As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXSaveAndViewGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents GALNENIXMailSaveRibbon As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents GALNENIXMailQuickSaveRibbon As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXMailSaveAsRibbon As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXMailViewRibbon As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents NewMailSaveOnSendRibbonToggleButton As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents GALNENIXActionsGroupOptionsWebsite As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents NewMailAttachmentRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton

End Class
