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

    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'NOTE: the Component Designer requires the following procedure
    'Modifications can be made using the Component Designer.  Do not modify
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabCalvetroSynergyEnterprise = Me.Factory.CreateRibbonTab
        Me.ToolsGroup = Me.Factory.CreateRibbonGroup
        Me.ExcelAccountImportWizardRibbonButton = Me.Factory.CreateRibbonButton
        Me.OptionsGroup = Me.Factory.CreateRibbonGroup
        Me.GALNENIXOptionsGroupRibbonGallery = Me.Factory.CreateRibbonGallery
        Me.ExcelPreferencesRibbonButton = Me.Factory.CreateRibbonButton
        Me.ExcelUpdateSettingsRibbonButton = Me.Factory.CreateRibbonButton
        Me.GALNENIXSaveAndViewGroup = Me.Factory.CreateRibbonGroup
        Me.ExcelGALNENIXOpenDocumentRibbonButton = Me.Factory.CreateRibbonButton
        Me.ExcelGALNENIXQuickSaveRibbonSplitButton = Me.Factory.CreateRibbonSplitButton
        Me.ExcelGALNENIXQuickSaveRibbonButton = Me.Factory.CreateRibbonButton
        Me.ExcelGALNENIXSaveAsRibbonButton = Me.Factory.CreateRibbonButton
        Me.ExcelGALNENIXViewRibbonToggleButton = Me.Factory.CreateRibbonToggleButton
        Me.TabHome = Me.Factory.CreateRibbonTab
        Me.CalvetroSynergyEnterpriseGroup = Me.Factory.CreateRibbonGroup
        Me.LoginRibbonButton = Me.Factory.CreateRibbonButton
        Me.ExcelHomeOpenDocumentRibbonButton = Me.Factory.CreateRibbonButton
        Me.ExcelHomeQuickSaveRibbonSplitButton = Me.Factory.CreateRibbonSplitButton
        Me.ExcelQuickSaveRibbonButton = Me.Factory.CreateRibbonButton
        Me.ExcelSaveAsRibbonButton = Me.Factory.CreateRibbonButton
        Me.ExcelHomeViewRibbonToggleButton = Me.Factory.CreateRibbonToggleButton
        Me.WordPreferencesRibbonButton = Me.Factory.CreateRibbonButton
        Me.WordUpdateSettingsRibbonButton = Me.Factory.CreateRibbonButton
        Me.tabCalvetroSynergyEnterprise.SuspendLayout()
        Me.ToolsGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.GALNENIXSaveAndViewGroup.SuspendLayout()
        Me.TabHome.SuspendLayout()
        Me.CalvetroSynergyEnterpriseGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabCalvetroSynergyEnterprise
        '
        Me.tabCalvetroSynergyEnterprise.Groups.Add(Me.ToolsGroup)
        Me.tabCalvetroSynergyEnterprise.Groups.Add(Me.OptionsGroup)
        Me.tabCalvetroSynergyEnterprise.Groups.Add(Me.GALNENIXSaveAndViewGroup)
        Me.tabCalvetroSynergyEnterprise.Label = "Calvetro Synergy Enterprise"
        Me.tabCalvetroSynergyEnterprise.Name = "tabCalvetroSynergyEnterprise"
        '
        'ToolsGroup
        '
        Me.ToolsGroup.Items.Add(Me.ExcelAccountImportWizardRibbonButton)
        Me.ToolsGroup.Label = "Tools"
        Me.ToolsGroup.Name = "ToolsGroup"
        Me.ToolsGroup.Tag = "ToolsGroup"
        '
        'ExcelAccountImportWizardRibbonButton
        '
        Me.ExcelAccountImportWizardRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ExcelAccountImportWizardRibbonButton.Label = "Account Import Wizard"
        Me.ExcelAccountImportWizardRibbonButton.Name = "ExcelAccountImportWizardRibbonButton"
        Me.ExcelAccountImportWizardRibbonButton.ShowImage = True
        Me.ExcelAccountImportWizardRibbonButton.Tag = "ExcelAccountImportWizardRibbonButton"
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
        Me.GALNENIXOptionsGroupRibbonGallery.Buttons.Add(Me.ExcelPreferencesRibbonButton)
        Me.GALNENIXOptionsGroupRibbonGallery.Buttons.Add(Me.ExcelUpdateSettingsRibbonButton)
        Me.GALNENIXOptionsGroupRibbonGallery.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GALNENIXOptionsGroupRibbonGallery.Label = "Options"
        Me.GALNENIXOptionsGroupRibbonGallery.Name = "GALNENIXOptionsGroupRibbonGallery"
        Me.GALNENIXOptionsGroupRibbonGallery.ShowImage = True
        '
        'ExcelPreferencesRibbonButton
        '
        Me.ExcelPreferencesRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ExcelPreferencesRibbonButton.Label = "Preferences"
        Me.ExcelPreferencesRibbonButton.Name = "ExcelPreferencesRibbonButton"
        Me.ExcelPreferencesRibbonButton.ShowImage = True
        Me.ExcelPreferencesRibbonButton.Tag = "ExcelPreferencesRibbonButton"
        '
        'ExcelUpdateSettingsRibbonButton
        '
        Me.ExcelUpdateSettingsRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ExcelUpdateSettingsRibbonButton.Label = "Update local terms and settings"
        Me.ExcelUpdateSettingsRibbonButton.Name = "ExcelUpdateSettingsRibbonButton"
        Me.ExcelUpdateSettingsRibbonButton.ShowImage = True
        Me.ExcelUpdateSettingsRibbonButton.Tag = "ExcelUpdateSettingsRibbonButton"
        '
        'GALNENIXSaveAndViewGroup
        '
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.ExcelGALNENIXOpenDocumentRibbonButton)
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.ExcelGALNENIXQuickSaveRibbonSplitButton)
        Me.GALNENIXSaveAndViewGroup.Items.Add(Me.ExcelGALNENIXViewRibbonToggleButton)
        Me.GALNENIXSaveAndViewGroup.Label = "Save and View"
        Me.GALNENIXSaveAndViewGroup.Name = "GALNENIXSaveAndViewGroup"
        Me.GALNENIXSaveAndViewGroup.Tag = "GALNENIXSaveAndViewGroup"
        '
        'ExcelGALNENIXOpenDocumentRibbonButton
        '
        Me.ExcelGALNENIXOpenDocumentRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ExcelGALNENIXOpenDocumentRibbonButton.Label = "Open"
        Me.ExcelGALNENIXOpenDocumentRibbonButton.Name = "ExcelGALNENIXOpenDocumentRibbonButton"
        Me.ExcelGALNENIXOpenDocumentRibbonButton.ShowImage = True
        Me.ExcelGALNENIXOpenDocumentRibbonButton.Tag = "ExcelOpenDocumentRibbonButton"
        '
        'ExcelGALNENIXQuickSaveRibbonSplitButton
        '
        Me.ExcelGALNENIXQuickSaveRibbonSplitButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ExcelGALNENIXQuickSaveRibbonSplitButton.Items.Add(Me.ExcelGALNENIXQuickSaveRibbonButton)
        Me.ExcelGALNENIXQuickSaveRibbonSplitButton.Items.Add(Me.ExcelGALNENIXSaveAsRibbonButton)
        Me.ExcelGALNENIXQuickSaveRibbonSplitButton.KeyTip = "QS"
        Me.ExcelGALNENIXQuickSaveRibbonSplitButton.Label = "Save"
        Me.ExcelGALNENIXQuickSaveRibbonSplitButton.Name = "ExcelGALNENIXQuickSaveRibbonSplitButton"
        Me.ExcelGALNENIXQuickSaveRibbonSplitButton.Tag = "ExcelQuickSaveRibbonSplitButton"
        '
        'ExcelGALNENIXQuickSaveRibbonButton
        '
        Me.ExcelGALNENIXQuickSaveRibbonButton.Label = "Save"
        Me.ExcelGALNENIXQuickSaveRibbonButton.Name = "ExcelGALNENIXQuickSaveRibbonButton"
        Me.ExcelGALNENIXQuickSaveRibbonButton.ShowImage = True
        Me.ExcelGALNENIXQuickSaveRibbonButton.Tag = "ExcelQuickSaveRibbonButton"
        '
        'ExcelGALNENIXSaveAsRibbonButton
        '
        Me.ExcelGALNENIXSaveAsRibbonButton.Label = "Save As"
        Me.ExcelGALNENIXSaveAsRibbonButton.Name = "ExcelGALNENIXSaveAsRibbonButton"
        Me.ExcelGALNENIXSaveAsRibbonButton.ShowImage = True
        Me.ExcelGALNENIXSaveAsRibbonButton.Tag = "ExcelSaveAsRibbonButton"
        '
        'ExcelGALNENIXViewRibbonToggleButton
        '
        Me.ExcelGALNENIXViewRibbonToggleButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ExcelGALNENIXViewRibbonToggleButton.Label = "View"
        Me.ExcelGALNENIXViewRibbonToggleButton.Name = "ExcelGALNENIXViewRibbonToggleButton"
        Me.ExcelGALNENIXViewRibbonToggleButton.ShowImage = True
        Me.ExcelGALNENIXViewRibbonToggleButton.Tag = "ExcelViewRibbonToggleButton"
        '
        'TabHome
        '
        Me.TabHome.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.TabHome.ControlId.OfficeId = "TabHome"
        Me.TabHome.Groups.Add(Me.CalvetroSynergyEnterpriseGroup)
        Me.TabHome.Label = "TabHome"
        Me.TabHome.Name = "TabHome"
        '
        'CalvetroSynergyEnterpriseGroup
        '
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.LoginRibbonButton)
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.ExcelHomeOpenDocumentRibbonButton)
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.ExcelHomeQuickSaveRibbonSplitButton)
        Me.CalvetroSynergyEnterpriseGroup.Items.Add(Me.ExcelHomeViewRibbonToggleButton)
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
        'ExcelHomeOpenDocumentRibbonButton
        '
        Me.ExcelHomeOpenDocumentRibbonButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ExcelHomeOpenDocumentRibbonButton.Label = "Open"
        Me.ExcelHomeOpenDocumentRibbonButton.Name = "ExcelHomeOpenDocumentRibbonButton"
        Me.ExcelHomeOpenDocumentRibbonButton.ShowImage = True
        Me.ExcelHomeOpenDocumentRibbonButton.Tag = "ExcelOpenDocumentRibbonButton"
        '
        'ExcelHomeQuickSaveRibbonSplitButton
        '
        Me.ExcelHomeQuickSaveRibbonSplitButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ExcelHomeQuickSaveRibbonSplitButton.Items.Add(Me.ExcelQuickSaveRibbonButton)
        Me.ExcelHomeQuickSaveRibbonSplitButton.Items.Add(Me.ExcelSaveAsRibbonButton)
        Me.ExcelHomeQuickSaveRibbonSplitButton.KeyTip = "QS"
        Me.ExcelHomeQuickSaveRibbonSplitButton.Label = "Save"
        Me.ExcelHomeQuickSaveRibbonSplitButton.Name = "ExcelHomeQuickSaveRibbonSplitButton"
        Me.ExcelHomeQuickSaveRibbonSplitButton.Tag = "ExcelQuickSaveRibbonSplitButton"
        '
        'ExcelQuickSaveRibbonButton
        '
        Me.ExcelQuickSaveRibbonButton.Label = "Save"
        Me.ExcelQuickSaveRibbonButton.Name = "ExcelQuickSaveRibbonButton"
        Me.ExcelQuickSaveRibbonButton.ShowImage = True
        Me.ExcelQuickSaveRibbonButton.Tag = "ExcelQuickSaveRibbonButton"
        '
        'ExcelSaveAsRibbonButton
        '
        Me.ExcelSaveAsRibbonButton.Label = "Save As"
        Me.ExcelSaveAsRibbonButton.Name = "ExcelSaveAsRibbonButton"
        Me.ExcelSaveAsRibbonButton.ShowImage = True
        Me.ExcelSaveAsRibbonButton.Tag = "ExcelSaveAsRibbonButton"
        '
        'ExcelHomeViewRibbonToggleButton
        '
        Me.ExcelHomeViewRibbonToggleButton.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ExcelHomeViewRibbonToggleButton.Label = "View"
        Me.ExcelHomeViewRibbonToggleButton.Name = "ExcelHomeViewRibbonToggleButton"
        Me.ExcelHomeViewRibbonToggleButton.ShowImage = True
        Me.ExcelHomeViewRibbonToggleButton.Tag = "ExcelViewRibbonToggleButton"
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
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.tabCalvetroSynergyEnterprise)
        Me.Tabs.Add(Me.TabHome)
        Me.tabCalvetroSynergyEnterprise.ResumeLayout(False)
        Me.tabCalvetroSynergyEnterprise.PerformLayout()
        Me.ToolsGroup.ResumeLayout(False)
        Me.ToolsGroup.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.GALNENIXSaveAndViewGroup.ResumeLayout(False)
        Me.GALNENIXSaveAndViewGroup.PerformLayout()
        Me.TabHome.ResumeLayout(False)
        Me.TabHome.PerformLayout()
        Me.CalvetroSynergyEnterpriseGroup.ResumeLayout(False)
        Me.CalvetroSynergyEnterpriseGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabCalvetroSynergyEnterprise As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents TabHome As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents CalvetroSynergyEnterpriseGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ExcelHomeViewRibbonToggleButton As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents ToolsGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ExcelAccountImportWizardRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ExcelHomeOpenDocumentRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ExcelHomeQuickSaveRibbonSplitButton As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents ExcelQuickSaveRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ExcelSaveAsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents OptionsGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ExcelPreferencesRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents LoginRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ExcelUpdateSettingsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXSaveAndViewGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ExcelGALNENIXQuickSaveRibbonSplitButton As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents ExcelGALNENIXQuickSaveRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ExcelGALNENIXSaveAsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ExcelGALNENIXViewRibbonToggleButton As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents ExcelGALNENIXOpenDocumentRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GALNENIXOptionsGroupRibbonGallery As Microsoft.Office.Tools.Ribbon.RibbonGallery
    Friend WithEvents WordPreferencesRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents WordUpdateSettingsRibbonButton As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class

Partial Class ThisRibbonCollection

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property CalvetroRibbon() As BrimeDor.Office.Excel.CalvetroRibbon
        Get
            Return Me.GetRibbon(Of BrimeDor.Office.Excel.CalvetroRibbon)()
        End Get
    End Property
End Class
