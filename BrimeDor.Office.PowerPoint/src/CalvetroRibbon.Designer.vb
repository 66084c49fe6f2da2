Partial Class CalvetroRibbon
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabCalvetroSynergyEnterprise = Me.Factory.CreateRibbonTab
        Me.OptionsGroup = Me.Factory.CreateRibbonGroup
        Me.GALNENIXOptionsGroupRibbonGallery = Me.Factory.CreateRibbonGallery
        Me.PowerPointPreferencesRibbonButton = Me.Factory.CreateRibbonButton
        Me.PowerPointUpdateSettingsRibbonButton = Me.Factory.CreateRibbonButton
        Me.GALNENIXSaveAndViewGroup = Me.Factory.CreateRibbonGroup
        Me.PowerPointGALNENIXOpenDocumentRibbonButton = Me.Factory.CreateRibbonButton
        Me.PowerPointGALNENIXQuickSaveRibbonSplitButton = Me.Factory.CreateRibbonSplitButton
        Me.PowerPointGALNENIXQuickSaveRibbonButton = Me.Factory.CreateRibbonButton
        Me.PowerPointGALNENIXSaveAsRibbonButton = Me.Factory.CreateRibbonButton
        Me.PowerPointGALNENIXViewRibbonToggleButton = Me.Factory.CreateRibbonToggleButton
        Me.SaveRibbonTab = Me.Factory.CreateRibbonTab
        Me.CalvetroSynergyEnterpriseGroup = Me.Factory.CreateRibbonGroup
        Me.LoginRibbonButton = Me.Factory.CreateRibbonButton
        Me.PowerPointHomeOpenDocumentRibbonButton = Me.Factory.CreateRibbonButton
        Me.PowerPointHomeQuickSaveRibbonSplitButton = Me.Factory.CreateRibbonSplitButton
        Me.PowerPointQuickSaveRibbonButton = Me.Factory.CreateRibbonButton
        Me.PowerPointSaveAsRibbonButton = Me.Factory.CreateRibbonButton
        Me.PowerPointHomeViewRibbonToggleButton = Me.Factory.CreateRibbonToggleButton
        Me.WordPreferencesRibbonButton = Me.Factory.CreateRibbonButton
        Me.WordUpdateSettingsRibbonButton = Me.Factory.CreateRibbonButton
        Me.tabCalvetroSynergyEnterprise.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.GALNENIXSaveAndViewGroup.SuspendLayout()
        Me.SaveRibbonTab.SuspendLayout()
        Me.CalvetroSynergyEnterpriseGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabCalvetroSynergyEnterprise
        '
        Me.tabCalvetroSynergyEnterprise.Groups.Add(Me.OptionsGroup)
        Me.tabCalvetroSynergyEnterprise.Groups.Add(Me.GALNENIXSaveAndViewGroup)
        Me.tabCalvetroSynergyEnterprise.Label = "Calvetro Synergy Enterprise"
        Me.tabCalvetroSynergyEnterprise.Name = "tabCalvetroSynergyEnterprise"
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
        Me.GALNENIXOptionsGroupRibbonGallery.Buttons.Add(Me.PowerPointPreferencesRibbonButton)
        Me.GALNENIXOptionsGroupRibbonGallery.Buttons.Add(Me.PowerPointUpdateSettingsRibbonButton)
        Me.GALNENIXOptionsGroupRibbonGallery.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXOptionsGroupRibbonGallery.Label = "Options"
        Me.GALNENIXOptionsGroupRibbonGallery.Name = "GALNENIXOptionsGroupRibbonGallery"
        Me.GALNENIXOptionsGroupRibbonGallery.ShowImage = True
        '
        'PowerPointPreferencesRibbonButton
        '
        Me.PowerPointPreferencesRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.PowerPointPreferencesRibbonButton.Label = "Preferences"
        Me.PowerPointPreferencesRibbonButton.Name = "PowerPointPreferencesRibbonButton"
        Me.PowerPointPreferencesRibbonButton.ShowImage = True
        Me.PowerPointPreferencesRibbonButton.Tag = "PowerPointPreferencesRibbonButton"
        '
        'PowerPointUpdateSettingsRibbonButton
        '
        Me.PowerPointUpdateSettingsRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.PowerPointUpdateSettingsRibbonButton.Label = "Update settings"
        Me.PowerPointUpdateSettingsRibbonButton.Name = "PowerPointUpdateSettingsRibbonButton"
        Me.PowerPointUpdateSettingsRibbonButton.ShowImage = True
        Me.PowerPointUpdateSettingsRibbonButton.Tag = "PowerPointUpdateSettingsRibbonButton"
        '
        'GALNENIXSaveAndViewGroup
        '
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.PowerPointGALNENIXOpenDocumentRibbonButton)
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.PowerPointGALNENIXQuickSaveRibbonSplitButton)
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.PowerPointGALNENIXViewRibbonToggleButton)
        Me.GALNENIXSaveAndViewGroup.Label = "Save and View"
        Me.GALNENIXSaveAndViewGroup.Name = "GALNENIXSaveAndViewGroup"
        Me.GALNENIXSaveAndViewGroup.Tag = "GALNENIXSaveAndViewGroup"
        '
        'PowerPointGALNENIXOpenDocumentRibbonButton
        '
        Me.PowerPointGALNENIXOpenDocumentRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.PowerPointGALNENIXOpenDocumentRibbonButton.Label = "Open"
        Me.PowerPointGALNENIXOpenDocumentRibbonButton.Name = "PowerPointGALNENIXOpenDocumentRibbonButton"
        Me.PowerPointGALNENIXOpenDocumentRibbonButton.ShowImage = True
        Me.PowerPointGALNENIXOpenDocumentRibbonButton.Tag = "PowerPointOpenDocumentRibbonButton"
        '
        'PowerPointGALNENIXQuickSaveRibbonSplitButton
        '
        Me.PowerPointGALNENIXQuickSaveRibbonSplitButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.PowerPointGALNENIXQuickSaveRibbonSplitButton.Items.Add(Me.PowerPointGALNENIXQuickSaveRibbonButton)
        Me.PowerPointGALNENIXQuickSaveRibbonSplitButton.Items.Add(Me.PowerPointGALNENIXSaveAsRibbonButton)
        Me.PowerPointGALNENIXQuickSaveRibbonSplitButton.Label = "Save"
        Me.PowerPointGALNENIXQuickSaveRibbonSplitButton.Name = "PowerPointGALNENIXQuickSaveRibbonSplitButton"
        Me.PowerPointGALNENIXQuickSaveRibbonSplitButton.Tag = "PowerPointQuickSaveRibbonSplitButton"
        '
        'PowerPointGALNENIXQuickSaveRibbonButton
        '
        Me.PowerPointGALNENIXQuickSaveRibbonButton.Label = "Save"
        Me.PowerPointGALNENIXQuickSaveRibbonButton.Name = "PowerPointGALNENIXQuickSaveRibbonButton"
        Me.PowerPointGALNENIXQuickSaveRibbonButton.ShowImage = True
        Me.PowerPointGALNENIXQuickSaveRibbonButton.Tag = "PowerPointQuickSaveRibbonButton"
        '
        'PowerPointGALNENIXSaveAsRibbonButton
        '
        Me.PowerPointGALNENIXSaveAsRibbonButton.Label = "Save as"
        Me.PowerPointGALNENIXSaveAsRibbonButton.Name = "PowerPointGALNENIXSaveAsRibbonButton"
        Me.PowerPointGALNENIXSaveAsRibbonButton.ShowImage = True
        Me.PowerPointGALNENIXSaveAsRibbonButton.Tag = "PowerPointSaveAsRibbonButton"
        '
        'PowerPointGALNENIXViewRibbonToggleButton
        '
        Me.PowerPointGALNENIXViewRibbonToggleButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.PowerPointGALNENIXViewRibbonToggleButton.Label = "View"
        Me.PowerPointGALNENIXViewRibbonToggleButton.Name = "PowerPointGALNENIXViewRibbonToggleButton"
        Me.PowerPointGALNENIXViewRibbonToggleButton.ShowImage = True
        Me.PowerPointGALNENIXViewRibbonToggleButton.Tag = "PowerPointViewRibbonToggleButton"
        '
        'SaveRibbonTab
        '
        Me.SaveRibbonTab.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.SaveRibbonTab.ControlId.OfficeId = "TabHome"
        Me.SaveRibbonTab.Groups.Add(Me.CalvetroSynergyEnterpriseGroup)
        Me.SaveRibbonTab.Label = "TabHome"
        Me.SaveRibbonTab.Name = "SaveRibbonTab"
        '
        'CalvetroSynergyEnterpriseGroup
        '
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.LoginRibbonButton)
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.PowerPointHomeOpenDocumentRibbonButton)
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.PowerPointHomeQuickSaveRibbonSplitButton)
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.PowerPointHomeViewRibbonToggleButton)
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
        'PowerPointHomeOpenDocumentRibbonButton
        '
        Me.PowerPointHomeOpenDocumentRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.PowerPointHomeOpenDocumentRibbonButton.Label = "Open"
        Me.PowerPointHomeOpenDocumentRibbonButton.Name = "PowerPointHomeOpenDocumentRibbonButton"
        Me.PowerPointHomeOpenDocumentRibbonButton.ShowImage = True
        Me.PowerPointHomeOpenDocumentRibbonButton.Tag = "PowerPointOpenDocumentRibbonButton"
        '
        'PowerPointHomeQuickSaveRibbonSplitButton
        '
        Me.PowerPointHomeQuickSaveRibbonSplitButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.PowerPointHomeQuickSaveRibbonSplitButton.Items.Add(Me.PowerPointQuickSaveRibbonButton)
        Me.PowerPointHomeQuickSaveRibbonSplitButton.Items.Add(Me.PowerPointSaveAsRibbonButton)
        Me.PowerPointHomeQuickSaveRibbonSplitButton.Label = "Save"
        Me.PowerPointHomeQuickSaveRibbonSplitButton.Name = "PowerPointHomeQuickSaveRibbonSplitButton"
        Me.PowerPointHomeQuickSaveRibbonSplitButton.Tag = "PowerPointQuickSaveRibbonSplitButton"
        '
        'PowerPointQuickSaveRibbonButton
        '
        Me.PowerPointQuickSaveRibbonButton.Label = "Save"
        Me.PowerPointQuickSaveRibbonButton.Name = "PowerPointQuickSaveRibbonButton"
        Me.PowerPointQuickSaveRibbonButton.ShowImage = True
        Me.PowerPointQuickSaveRibbonButton.Tag = "PowerPointQuickSaveRibbonButton"
        '
        'PowerPointSaveAsRibbonButton
        '
        Me.PowerPointSaveAsRibbonButton.Label = "Save as"
        Me.PowerPointSaveAsRibbonButton.Name = "PowerPointSaveAsRibbonButton"
        Me.PowerPointSaveAsRibbonButton.ShowImage = True
        Me.PowerPointSaveAsRibbonButton.Tag = "PowerPointSaveAsRibbonButton"
        '
        'PowerPointHomeViewRibbonToggleButton
        '
        Me.PowerPointHomeViewRibbonToggleButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.PowerPointHomeViewRibbonToggleButton.Label = "View"
        Me.PowerPointHomeViewRibbonToggleButton.Name = "PowerPointHomeViewRibbonToggleButton"
        Me.PowerPointHomeViewRibbonToggleButton.ShowImage = True
        Me.PowerPointHomeViewRibbonToggleButton.Tag = "PowerPointViewRibbonToggleButton"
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
        'CalvetroRibbon
        '
        Me.Name = "CalvetroRibbon"
        Me.RibbonType = "Microsoft.PowerPoint.Presentation"
        Me.Tabs.Add(Me.tabCalvetroSynergyEnterprise)
        Me.Tabs.Add(Me.SaveRibbonTab)
        Me.tabCalvetroSynergyEnterprise.ResumeLayout(False)
        Me.tabCalvetroSynergyEnterprise.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.GALNENIXSaveAndViewGroup.ResumeLayout(False)
        Me.GALNENIXSaveAndViewGroup.PerformLayout()
        Me.SaveRibbonTab.ResumeLayout(False)
        Me.SaveRibbonTab.PerformLayout()
        Me.CalvetroSynergyEnterpriseGroup.ResumeLayout(False)
        Me.CalvetroSynergyEnterpriseGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabCalvetroSynergyEnterprise As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents SaveRibbonTab As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents CalvetroSynergyEnterpriseGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents PowerPointHomeQuickSaveRibbonSplitButton As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents PowerPointQuickSaveRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents PowerPointSaveAsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents PowerPointHomeViewRibbonToggleButton As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents OptionsGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents PowerPointPreferencesRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents PowerPointHomeOpenDocumentRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents LoginRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents PowerPointUpdateSettingsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXSaveAndViewGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents PowerPointGALNENIXOpenDocumentRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents PowerPointGALNENIXQuickSaveRibbonSplitButton As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents PowerPointGALNENIXQuickSaveRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents PowerPointGALNENIXSaveAsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents PowerPointGALNENIXViewRibbonToggleButton As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents GALNENIXOptionsGroupRibbonGallery As Microsoft.Office.Tools.Ribbon.RibbonGallery
    Friend WithEvents WordPreferencesRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordUpdateSettingsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton

End Class
