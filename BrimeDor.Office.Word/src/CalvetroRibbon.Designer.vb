Partial Class CalvetroRibbon
  Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New(ByVal container As System.ComponentModel.IContainer)
    MyBase.New(Globals.Factory.GetRibbonFactory())

    InitializeComponent()

    'Required for Windows.Forms Class Composition Designer support
    If (container IsNot Nothing) Then
      container.Add(Me)
    End If

  End Sub

  'Component overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso (components IsNot Nothing) Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Component Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Component Designer
  'It can be modified using the Component Designer.
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
        Me.tabCalvetroSynergyEnterprise = Me.Factory.CreateRibbonTab
        Me.MailMergeGroup = Me.Factory.CreateRibbonGroup
        Me.WordMakeMergeRibbonButton = Me.Factory.CreateRibbonMenu
        Me.WordMakeMergeDocument_CRM_RibbonButton = Me.Factory.CreateRibbonButton
        Me.WordMakeMergeDocument_HRM_RibbonButton = Me.Factory.CreateRibbonButton
        Me.WordSelectGroupRibbonButton = Me.Factory.CreateRibbonMenu
        Me.WordSelectGroup_CRM_RibbonButton = Me.Factory.CreateRibbonMenu
        Me.WordSelectGroup_CRM_Search_RibbonButton = Me.Factory.CreateRibbonButton
        Me.WordSelectGroup_CRM_Template_RibbonButton = Me.Factory.CreateRibbonButton
        Me.WordSelectGroup_HRM_RibbonButton = Me.Factory.CreateRibbonMenu
        Me.WordSelectGroup_HRM_Search_RibbonButton = Me.Factory.CreateRibbonButton
        Me.WordSelectGroup_HRM_Template_RibbonButton = Me.Factory.CreateRibbonButton
        Me.WordPerformMergeRibbonButton = Me.Factory.CreateRibbonMenu
        Me.WordPerformMerge_NewDocument_RibbonButton = Me.Factory.CreateRibbonButton
        Me.WordPerformMerge_Printer_RibbonButton = Me.Factory.CreateRibbonButton
        Me.WordPerformMerge_Email_RibbonButton = Me.Factory.CreateRibbonButton
        Me.WordPerformMerge_Synergy_RibbonButton = Me.Factory.CreateRibbonButton
        Me.OptionsGroup = Me.Factory.CreateRibbonGroup
        Me.GALNENIXOptionsGroupRibbonGallery = Me.Factory.CreateRibbonGallery
        Me.WordPreferencesRibbonButton = Me.Factory.CreateRibbonButton
        Me.WordUpdateSettingsRibbonButton = Me.Factory.CreateRibbonButton
        Me.GALNENIXSaveAndViewGroup = Me.Factory.CreateRibbonGroup
        Me.WordGALNENIXOpenDocumentRibbonButton = Me.Factory.CreateRibbonButton
        Me.WordGALNENIXQuickSaveRibbonSplitButton = Me.Factory.CreateRibbonSplitButton
        Me.WordGALNENIXQuickSaveRibbonButton = Me.Factory.CreateRibbonButton
        Me.WordGALNENIXSaveAsRibbonButton = Me.Factory.CreateRibbonButton
        Me.WordGALNENIXViewRibbonToggleButton = Me.Factory.CreateRibbonToggleButton
        Me.WordHomeOpenDocumentRibbonButton = Me.Factory.CreateRibbonButton
        Me.MaintenanceRibbonTab = Me.Factory.CreateRibbonTab
        Me.CalvetroSynergyEnterpriseGroup = Me.Factory.CreateRibbonGroup
        Me.LoginRibbonButton = Me.Factory.CreateRibbonButton
        Me.WordHomeQuickSaveRibbonSplitButton = Me.Factory.CreateRibbonSplitButton
        Me.WordHomeQuickSaveRibbonButton = Me.Factory.CreateRibbonButton
        Me.WordHomeSaveAsRibbonButton = Me.Factory.CreateRibbonButton
        Me.WordHomeViewRibbonToggleButton = Me.Factory.CreateRibbonToggleButton
        Me.tabCalvetroSynergyEnterprise.SuspendLayout()
        Me.MailMergeGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.GALNENIXSaveAndViewGroup.SuspendLayout()
        Me.MaintenanceRibbonTab.SuspendLayout()
        Me.CalvetroSynergyEnterpriseGroup.SuspendLayout()
        '
        'tabCalvetroSynergyEnterprise
        '
        Me.tabCalvetroSynergyEnterprise.Groups.Add(Me.MailMergeGroup)
        Me.tabCalvetroSynergyEnterprise.Groups.Add(Me.OptionsGroup)
        Me.tabCalvetroSynergyEnterprise.Groups.Add(Me.GALNENIXSaveAndViewGroup)
        Me.tabCalvetroSynergyEnterprise.KeyTip = "Y"
        Me.tabCalvetroSynergyEnterprise.Label = "Calvetro Synergy Enterprise"
        Me.tabCalvetroSynergyEnterprise.Name = "tabCalvetroSynergyEnterprise"
        '
        'MailMergeGroup
        '
        Me.MailMergeGroup.Items.Add(Me.WordMakeMergeRibbonButton)
        Me.MailMergeGroup.Items.Add(Me.WordSelectGroupRibbonButton)
        Me.MailMergeGroup.Items.Add(Me.WordPerformMergeRibbonButton)
        Me.MailMergeGroup.Label = "Mail Merge"
        Me.MailMergeGroup.Name = "MailMergeGroup"
        Me.MailMergeGroup.Tag = "MailMergeGroup"
        Me.MailMergeGroup.Visible = False
        '
        'WordMakeMergeRibbonButton
        '
        Me.WordMakeMergeRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.WordMakeMergeRibbonButton.Items.Add(Me.WordMakeMergeDocument_CRM_RibbonButton)
        Me.WordMakeMergeRibbonButton.Items.Add(Me.WordMakeMergeDocument_HRM_RibbonButton)
        Me.WordMakeMergeRibbonButton.Label = "Make a merge document"
        Me.WordMakeMergeRibbonButton.Name = "WordMakeMergeRibbonButton"
        Me.WordMakeMergeRibbonButton.ShowImage = True
        Me.WordMakeMergeRibbonButton.Tag = "WordMakeMergeRibbonButton"
        '
        'WordMakeMergeDocument_CRM_RibbonButton
        '
        Me.WordMakeMergeDocument_CRM_RibbonButton.Label = "CRM"
        Me.WordMakeMergeDocument_CRM_RibbonButton.Name = "WordMakeMergeDocument_CRM_RibbonButton"
        Me.WordMakeMergeDocument_CRM_RibbonButton.ShowImage = True
        Me.WordMakeMergeDocument_CRM_RibbonButton.Tag = "WordMakeMergeDocument_CRM_RibbonButton"
        '
        'WordMakeMergeDocument_HRM_RibbonButton
        '
        Me.WordMakeMergeDocument_HRM_RibbonButton.Label = "HRM"
        Me.WordMakeMergeDocument_HRM_RibbonButton.Name = "WordMakeMergeDocument_HRM_RibbonButton"
        Me.WordMakeMergeDocument_HRM_RibbonButton.ShowImage = True
        Me.WordMakeMergeDocument_HRM_RibbonButton.Tag = "WordMakeMergeDocument_HRM_RibbonButton"
        '
        'WordSelectGroupRibbonButton
        '
        Me.WordSelectGroupRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.WordSelectGroupRibbonButton.Items.Add(Me.WordSelectGroup_CRM_RibbonButton)
        Me.WordSelectGroupRibbonButton.Items.Add(Me.WordSelectGroup_HRM_RibbonButton)
        Me.WordSelectGroupRibbonButton.Label = "Select target group"
        Me.WordSelectGroupRibbonButton.Name = "WordSelectGroupRibbonButton"
        Me.WordSelectGroupRibbonButton.ShowImage = True
        Me.WordSelectGroupRibbonButton.Tag = "WordSelectGroupRibbonButton"
        '
        'WordSelectGroup_CRM_RibbonButton
        '
        Me.WordSelectGroup_CRM_RibbonButton.Items.Add(Me.WordSelectGroup_CRM_Search_RibbonButton)
        Me.WordSelectGroup_CRM_RibbonButton.Items.Add(Me.WordSelectGroup_CRM_Template_RibbonButton)
        Me.WordSelectGroup_CRM_RibbonButton.Label = "CRM"
        Me.WordSelectGroup_CRM_RibbonButton.Name = "WordSelectGroup_CRM_RibbonButton"
        Me.WordSelectGroup_CRM_RibbonButton.ShowImage = True
        Me.WordSelectGroup_CRM_RibbonButton.Tag = "WordSelectGroup_CRM_RibbonButton"
        '
        'WordSelectGroup_CRM_Search_RibbonButton
        '
        Me.WordSelectGroup_CRM_Search_RibbonButton.Label = "Search"
        Me.WordSelectGroup_CRM_Search_RibbonButton.Name = "WordSelectGroup_CRM_Search_RibbonButton"
        Me.WordSelectGroup_CRM_Search_RibbonButton.ShowImage = True
        Me.WordSelectGroup_CRM_Search_RibbonButton.Tag = "WordSelectGroup_CRM_Search_RibbonButton"
        '
        'WordSelectGroup_CRM_Template_RibbonButton
        '
        Me.WordSelectGroup_CRM_Template_RibbonButton.Label = "Template"
        Me.WordSelectGroup_CRM_Template_RibbonButton.Name = "WordSelectGroup_CRM_Template_RibbonButton"
        Me.WordSelectGroup_CRM_Template_RibbonButton.ShowImage = True
        Me.WordSelectGroup_CRM_Template_RibbonButton.Tag = "WordSelectGroup_CRM_Template_RibbonButton"
        '
        'WordSelectGroup_HRM_RibbonButton
        '
        Me.WordSelectGroup_HRM_RibbonButton.Items.Add(Me.WordSelectGroup_HRM_Search_RibbonButton)
        Me.WordSelectGroup_HRM_RibbonButton.Items.Add(Me.WordSelectGroup_HRM_Template_RibbonButton)
        Me.WordSelectGroup_HRM_RibbonButton.Label = "HRM"
        Me.WordSelectGroup_HRM_RibbonButton.Name = "WordSelectGroup_HRM_RibbonButton"
        Me.WordSelectGroup_HRM_RibbonButton.ShowImage = True
        Me.WordSelectGroup_HRM_RibbonButton.Tag = "WordSelectGroup_HRM_RibbonButton"
        '
        'WordSelectGroup_HRM_Search_RibbonButton
        '
        Me.WordSelectGroup_HRM_Search_RibbonButton.Label = "Search"
        Me.WordSelectGroup_HRM_Search_RibbonButton.Name = "WordSelectGroup_HRM_Search_RibbonButton"
        Me.WordSelectGroup_HRM_Search_RibbonButton.ShowImage = True
        Me.WordSelectGroup_HRM_Search_RibbonButton.Tag = "WordSelectGroup_HRM_Search_RibbonButton"
        '
        'WordSelectGroup_HRM_Template_RibbonButton
        '
        Me.WordSelectGroup_HRM_Template_RibbonButton.Label = "Template"
        Me.WordSelectGroup_HRM_Template_RibbonButton.Name = "WordSelectGroup_HRM_Template_RibbonButton"
        Me.WordSelectGroup_HRM_Template_RibbonButton.ShowImage = True
        Me.WordSelectGroup_HRM_Template_RibbonButton.Tag = "WordSelectGroup_HRM_Template_RibbonButton"
        '
        'WordPerformMergeRibbonButton
        '
        Me.WordPerformMergeRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.WordPerformMergeRibbonButton.Items.Add(Me.WordPerformMerge_NewDocument_RibbonButton)
        Me.WordPerformMergeRibbonButton.Items.Add(Me.WordPerformMerge_Printer_RibbonButton)
        Me.WordPerformMergeRibbonButton.Items.Add(Me.WordPerformMerge_Email_RibbonButton)
        Me.WordPerformMergeRibbonButton.Items.Add(Me.WordPerformMerge_Synergy_RibbonButton)
        Me.WordPerformMergeRibbonButton.Label = "Perform mail merge"
        Me.WordPerformMergeRibbonButton.Name = "WordPerformMergeRibbonButton"
        Me.WordPerformMergeRibbonButton.ShowImage = True
        Me.WordPerformMergeRibbonButton.Tag = "WordPerformMergeRibbonButton"
        '
        'WordPerformMerge_NewDocument_RibbonButton
        '
        Me.WordPerformMerge_NewDocument_RibbonButton.Label = "Send to: New - Document"
        Me.WordPerformMerge_NewDocument_RibbonButton.Name = "WordPerformMerge_NewDocument_RibbonButton"
        Me.WordPerformMerge_NewDocument_RibbonButton.ShowImage = True
        Me.WordPerformMerge_NewDocument_RibbonButton.Tag = "WordPerformMerge_NewDocument_RibbonButton"
        '
        'WordPerformMerge_Printer_RibbonButton
        '
        Me.WordPerformMerge_Printer_RibbonButton.Label = "Send to: Printer"
        Me.WordPerformMerge_Printer_RibbonButton.Name = "WordPerformMerge_Printer_RibbonButton"
        Me.WordPerformMerge_Printer_RibbonButton.ShowImage = True
        Me.WordPerformMerge_Printer_RibbonButton.Tag = "WordPerformMerge_Printer_RibbonButton"
        '
        'WordPerformMerge_Email_RibbonButton
        '
        Me.WordPerformMerge_Email_RibbonButton.Label = "Send to: E-Mail"
        Me.WordPerformMerge_Email_RibbonButton.Name = "WordPerformMerge_Email_RibbonButton"
        Me.WordPerformMerge_Email_RibbonButton.ShowImage = True
        Me.WordPerformMerge_Email_RibbonButton.Tag = "WordPerformMerge_Email_RibbonButton"
        '
        'WordPerformMerge_Synergy_RibbonButton
        '
        Me.WordPerformMerge_Synergy_RibbonButton.Label = "Send to: Calvetro Synergy Enterprise"
        Me.WordPerformMerge_Synergy_RibbonButton.Name = "WordPerformMerge_Synergy_RibbonButton"
        Me.WordPerformMerge_Synergy_RibbonButton.ShowImage = True
        Me.WordPerformMerge_Synergy_RibbonButton.Tag = "WordPerformMerge_Synergy_RibbonButton"
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Items.Add(Me.GALNENIXOptionsGroupRibbonGallery)
        Me.OptionsGroup.Label = "Options"
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Tag = "OptionsGroup"
        '
        'GALNENIXOptionsGroupRibbonGallery
        '
        Me.GALNENIXOptionsGroupRibbonGallery.Buttons.Add(Me.WordPreferencesRibbonButton)
        Me.GALNENIXOptionsGroupRibbonGallery.Buttons.Add(Me.WordUpdateSettingsRibbonButton)
        Me.GALNENIXOptionsGroupRibbonGallery.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXOptionsGroupRibbonGallery.Label = "Options"
        Me.GALNENIXOptionsGroupRibbonGallery.Name = "GALNENIXOptionsGroupRibbonGallery"
        Me.GALNENIXOptionsGroupRibbonGallery.ShowImage = True
        '
        'WordPreferencesRibbonButton
        '
        Me.WordPreferencesRibbonButton.Label = "Preferences"
        Me.WordPreferencesRibbonButton.Name = "WordPreferencesRibbonButton"
        Me.WordPreferencesRibbonButton.ShowImage = True
        Me.WordPreferencesRibbonButton.Tag = "WordPreferencesRibbonButton"
        '
        'WordUpdateSettingsRibbonButton
        '
        Me.WordUpdateSettingsRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.WordUpdateSettingsRibbonButton.Label = "Update settings"
        Me.WordUpdateSettingsRibbonButton.Name = "WordUpdateSettingsRibbonButton"
        Me.WordUpdateSettingsRibbonButton.ShowImage = True
        Me.WordUpdateSettingsRibbonButton.Tag = "WordUpdateSettingsRibbonButton"
        '
        'GALNENIXSaveAndViewGroup
        '
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.WordGALNENIXOpenDocumentRibbonButton)
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.WordGALNENIXQuickSaveRibbonSplitButton)
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.WordGALNENIXViewRibbonToggleButton)
        Me.GALNENIXSaveAndViewGroup.Label = "Save and View"
        Me.GALNENIXSaveAndViewGroup.Name = "GALNENIXSaveAndViewGroup"
        Me.GALNENIXSaveAndViewGroup.Tag = "GALNENIXSaveAndViewGroup"
        '
        'WordGALNENIXOpenDocumentRibbonButton
        '
        Me.WordGALNENIXOpenDocumentRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.WordGALNENIXOpenDocumentRibbonButton.Label = "Open"
        Me.WordGALNENIXOpenDocumentRibbonButton.Name = "WordGALNENIXOpenDocumentRibbonButton"
        Me.WordGALNENIXOpenDocumentRibbonButton.ShowImage = True
        Me.WordGALNENIXOpenDocumentRibbonButton.Tag = "WordOpenDocumentRibbonButton"
        '
        'WordGALNENIXQuickSaveRibbonSplitButton
        '
        Me.WordGALNENIXQuickSaveRibbonSplitButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.WordGALNENIXQuickSaveRibbonSplitButton.Items.Add(Me.WordGALNENIXQuickSaveRibbonButton)
        Me.WordGALNENIXQuickSaveRibbonSplitButton.Items.Add(Me.WordGALNENIXSaveAsRibbonButton)
        Me.WordGALNENIXQuickSaveRibbonSplitButton.KeyTip = "QS"
        Me.WordGALNENIXQuickSaveRibbonSplitButton.Label = "Save"
        Me.WordGALNENIXQuickSaveRibbonSplitButton.Name = "WordGALNENIXQuickSaveRibbonSplitButton"
        Me.WordGALNENIXQuickSaveRibbonSplitButton.Tag = "WordQuickSaveRibbonSplitButton"
        '
        'WordGALNENIXQuickSaveRibbonButton
        '
        Me.WordGALNENIXQuickSaveRibbonButton.Label = "Save"
        Me.WordGALNENIXQuickSaveRibbonButton.Name = "WordGALNENIXQuickSaveRibbonButton"
        Me.WordGALNENIXQuickSaveRibbonButton.ShowImage = True
        Me.WordGALNENIXQuickSaveRibbonButton.Tag = "WordQuickSaveRibbonButton"
        '
        'WordGALNENIXSaveAsRibbonButton
        '
        Me.WordGALNENIXSaveAsRibbonButton.Label = "Save As"
        Me.WordGALNENIXSaveAsRibbonButton.Name = "WordGALNENIXSaveAsRibbonButton"
        Me.WordGALNENIXSaveAsRibbonButton.ShowImage = True
        Me.WordGALNENIXSaveAsRibbonButton.Tag = "WordSaveAsRibbonButton"
        '
        'WordGALNENIXViewRibbonToggleButton
        '
        Me.WordGALNENIXViewRibbonToggleButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.WordGALNENIXViewRibbonToggleButton.Label = "View"
        Me.WordGALNENIXViewRibbonToggleButton.Name = "WordGALNENIXViewRibbonToggleButton"
        Me.WordGALNENIXViewRibbonToggleButton.ShowImage = True
        Me.WordGALNENIXViewRibbonToggleButton.Tag = "WordViewRibbonToggleButton"
        '
        'WordHomeOpenDocumentRibbonButton
        '
        Me.WordHomeOpenDocumentRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.WordHomeOpenDocumentRibbonButton.Label = "Open"
        Me.WordHomeOpenDocumentRibbonButton.Name = "WordHomeOpenDocumentRibbonButton"
        Me.WordHomeOpenDocumentRibbonButton.ShowImage = True
        Me.WordHomeOpenDocumentRibbonButton.Tag = "WordOpenDocumentRibbonButton"
        '
        'MaintenanceRibbonTab
        '
        Me.MaintenanceRibbonTab.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.MaintenanceRibbonTab.ControlId.OfficeId = "TabHome"
        Me.MaintenanceRibbonTab.Groups.Add(Me.CalvetroSynergyEnterpriseGroup)
        Me.MaintenanceRibbonTab.Label = "TabHome"
        Me.MaintenanceRibbonTab.Name = "MaintenanceRibbonTab"
        Me.MaintenanceRibbonTab.Tag = "MaintenanceRibbonTab"
        '
        'CalvetroSynergyEnterpriseGroup
        '
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.LoginRibbonButton)
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.WordHomeOpenDocumentRibbonButton)
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.WordHomeQuickSaveRibbonSplitButton)
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.WordHomeViewRibbonToggleButton)
        Me.CalvetroSynergyEnterpriseGroup.Label = "Calvetro Synergy Enterprise"
        Me.CalvetroSynergyEnterpriseGroup.Name = "CalvetroSynergyEnterpriseGroup"
        Me.CalvetroSynergyEnterpriseGroup.Tag = "CalvetroSynergyEnterpriseGroup"
        '
        'LoginRibbonButton
        '
        Me.LoginRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.LoginRibbonButton.Label = "Login"
        Me.LoginRibbonButton.Name = "LoginRibbonButton"
        Me.LoginRibbonButton.ShowImage = True
        Me.LoginRibbonButton.Tag = "LoginRibbonButton"
        '
        'WordHomeQuickSaveRibbonSplitButton
        '
        Me.WordHomeQuickSaveRibbonSplitButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.WordHomeQuickSaveRibbonSplitButton.Items.Add(Me.WordHomeQuickSaveRibbonButton)
        Me.WordHomeQuickSaveRibbonSplitButton.Items.Add(Me.WordHomeSaveAsRibbonButton)
        Me.WordHomeQuickSaveRibbonSplitButton.KeyTip = "QS"
        Me.WordHomeQuickSaveRibbonSplitButton.Label = "Save"
        Me.WordHomeQuickSaveRibbonSplitButton.Name = "WordHomeQuickSaveRibbonSplitButton"
        Me.WordHomeQuickSaveRibbonSplitButton.Tag = "WordQuickSaveRibbonSplitButton"
        '
        'WordHomeQuickSaveRibbonButton
        '
        Me.WordHomeQuickSaveRibbonButton.Label = "Save"
        Me.WordHomeQuickSaveRibbonButton.Name = "WordHomeQuickSaveRibbonButton"
        Me.WordHomeQuickSaveRibbonButton.ShowImage = True
        Me.WordHomeQuickSaveRibbonButton.Tag = "WordQuickSaveRibbonButton"
        '
        'WordHomeSaveAsRibbonButton
        '
        Me.WordHomeSaveAsRibbonButton.Label = "Save As"
        Me.WordHomeSaveAsRibbonButton.Name = "WordHomeSaveAsRibbonButton"
        Me.WordHomeSaveAsRibbonButton.ShowImage = True
        Me.WordHomeSaveAsRibbonButton.Tag = "WordSaveAsRibbonButton"
        '
        'WordHomeViewRibbonToggleButton
        '
        Me.WordHomeViewRibbonToggleButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.WordHomeViewRibbonToggleButton.Label = "View"
        Me.WordHomeViewRibbonToggleButton.Name = "WordHomeViewRibbonToggleButton"
        Me.WordHomeViewRibbonToggleButton.ShowImage = True
        Me.WordHomeViewRibbonToggleButton.Tag = "WordViewRibbonToggleButton"
        '
        'CalvetroRibbon
        '
        Me.Name = "CalvetroRibbon"
        Me.RibbonType = "Microsoft.Word.Document"
        Me.Tabs.Add(Me.tabCalvetroSynergyEnterprise)
        Me.Tabs.Add(Me.MaintenanceRibbonTab)
        Me.tabCalvetroSynergyEnterprise.ResumeLayout(False)
        Me.tabCalvetroSynergyEnterprise.PerformLayout()
        Me.MailMergeGroup.ResumeLayout(False)
        Me.MailMergeGroup.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.GALNENIXSaveAndViewGroup.ResumeLayout(False)
        Me.GALNENIXSaveAndViewGroup.PerformLayout()
        Me.MaintenanceRibbonTab.ResumeLayout(False)
        Me.MaintenanceRibbonTab.PerformLayout()
        Me.CalvetroSynergyEnterpriseGroup.ResumeLayout(False)
        Me.CalvetroSynergyEnterpriseGroup.PerformLayout()

    End Sub

    Friend WithEvents tabCalvetroSynergyEnterprise As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents OptionsGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents GALNENIXSaveAndViewGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents WordPreferencesRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents MaintenanceRibbonTab As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents CalvetroSynergyEnterpriseGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents WordHomeViewRibbonToggleButton As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents WordHomeQuickSaveRibbonSplitButton As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents WordHomeQuickSaveRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordHomeSaveAsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordHomeOpenDocumentRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents MailMergeGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents WordMakeMergeRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents WordMakeMergeDocument_CRM_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordMakeMergeDocument_HRM_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordSelectGroupRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents WordSelectGroup_CRM_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents WordSelectGroup_HRM_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents WordPerformMergeRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents WordPerformMerge_NewDocument_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordPerformMerge_Printer_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordSelectGroup_CRM_Search_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordSelectGroup_CRM_Template_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordSelectGroup_HRM_Search_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordSelectGroup_HRM_Template_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordPerformMerge_Email_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordPerformMerge_Synergy_RibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents LoginRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordUpdateSettingsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXOptionsGroupRibbonGallery As Microsoft.Office.Tools.Ribbon.RibbonGallery
    Friend WithEvents WordGALNENIXQuickSaveRibbonSplitButton As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents WordGALNENIXQuickSaveRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordGALNENIXSaveAsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordGALNENIXViewRibbonToggleButton As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents WordGALNENIXOpenDocumentRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton

End Class
