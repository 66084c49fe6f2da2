Imports Microsoft.Office.Tools.Ribbon

''' <summary>
''' The designer ribbon's construction and the Render steps that hand its Synergy groups to the
''' add-in, whose ribbon refreshers then fill them.
''' </summary>
Partial Public Class CalvetroRibbon

    Private components As System.ComponentModel.IContainer

    ''' <summary>The wrapper of the inspector this ribbon stands in; Nothing in an explorer.</summary>
    Private wrappedInspector As InspectorWrapper

    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())
        InitializeComponent()
    End Sub

    ''' <summary>Stores the save and view controls of the Home tab and of the Synergy tab on the add-in.</summary>
    Private Sub RenderHomeMailRibbons()
        With Globals.CalvetroAddin
            ._galnenixHomeRibbonGroup = Me.GALNENIXHomeMailGroup
            ._galnenixSaveandViewRibbonGroup = Me.GALNENIXSaveAndViewGroup
            ._galnenixHomeSaveRibbon = Me.HomeMailSaveRibbon
            ._galnenixHomeQuickSavePopRibbon = Me.HomeMailQuickSaveRibbon
            ._galnenixHomeSaveAsPopRibbon = Me.HomeMailSaveAsRibbon
            ._galnenixHomeViewRibbon = Me.HomeMailViewRibbon
            ._galnenixSynSaveRibbon = Me.GALNENIXMailSaveRibbon
            ._galnenixSynQuickSavePopRibbon = Me.GALNENIXMailQuickSaveRibbon
            ._galnenixSynSaveAsPopRibbon = Me.GALNENIXMailSaveAsRibbon
            ._galnenixSynViewRibbon = Me.GALNENIXMailViewRibbon
        End With
    End Sub

    ''' <summary>The actions group: its options and the reports gallery.</summary>
    Private Sub RenderRibbonGroupActions()
        Me.GALNENIXOptionsGroup.Visible = True
        Me.RenderReportsRibbons()
    End Sub

    ''' <summary>Stores the search group's controls on the add-in, which then fills every stored group.</summary>
    Private Sub RenderSearchRibbons(ByVal reset As Boolean)
        With Globals.CalvetroAddin
            ._searchRibbonGroup = Me.GALNENIXSearchGroup
            ._searchTypeRibbon = Me.GALNENIXSearchTypeRibbon
            ._searchBoxRibbon = Me.GALNENIXSearchBox
            ._searchGoRibbon = Me.GALNENIXSearchGo
            .RefreshMenuAndToolBar()
        End With
    End Sub

End Class
