' Routes clicks on the Excel ribbon's buttons to the shared document and generic controllers,
' passing the ExcelUIHelper type with each call. The two controller properties return each
' controller's Current instance. The helper property creates one ExcelUIHelper on first use and
' keeps it. On Load, user settings are fetched from the server only until the add-in's
' isSettingsLoaded flag is set, and then ribbon labels and images are refreshed. Both save
' handlers first send Ctrl+Enter and pump the message queue, and only then call SaveDocument.
Imports Microsoft.Office.Tools.Ribbon
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.GenericModel

Partial Public Class CalvetroRibbon

#Region " Properties "
    ''' <summary>
    ''' Returns the singleton Generic Controller class.
    ''' </summary>
    Public ReadOnly Property Controller() As GenericController
        Get
            Return GenericController.Current()
        End Get
    End Property

    ''' <summary>
    ''' Returns the singleton Document Controller Instance.
    ''' </summary>
    Public ReadOnly Property DocumentController() As DocumentController
        Get
            Return DocumentController.Current()
        End Get
    End Property

    ''' <summary>
    ''' Excel UI Helper Instance
    ''' </summary>
    Private _excelUIHelper As ExcelUIHelper
    Public ReadOnly Property UIHelper() As ExcelUIHelper
        Get
            ' The helper is created lazily on first access and then reused, so every refresh in
            ' this class goes through the same instance.
            If _excelUIHelper Is Nothing Then
                _excelUIHelper = New ExcelUIHelper
            End If

            Return _excelUIHelper
        End Get
    End Property

    Private WithEvents TypeRibbonButton As RibbonButton


#End Region '  Properties ====================================================

#Region " Methods "

    ''' <summary>
    ''' Runs on every ribbon load, but the add-in flag limits the settings fetch to the first load
    ''' that completes it.
    ''' </summary>
    Private Sub CalvetroRibbon_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles Me.Load
        Try
            ' Load settings after login
            If Not Globals.CalvetroAddIn.isSettingsLoaded Then
                OfficeCore.UpdateRoamingLocal()
                OfficeCore.Setting.Load(Personalization.GetUserSettingsFrom.Server, True)
                ' The flag is set only after both calls above return without throwing, so if
                ' either call fails the flag stays False and the next Load tries again.
                Globals.CalvetroAddIn.isSettingsLoaded = True
            End If

        Catch ex As Exception


        Finally
            ' Placed in Finally so the labels and images are refreshed whether or not the settings
            ' load succeeded.
            UIHelper.RefreshRibbonControlLabelAndImage(True)

        End Try
    End Sub


#End Region ' Methods ==========================================================

#Region " Button Event Handlers "

    ''' <summary>
    ''' The Home and GALNENIX view toggle buttons share this handler and open the same view.
    ''' </summary>
    Private Sub ExcelViewRibbonToggleButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ExcelHomeViewRibbonToggleButton.Click, ExcelGALNENIXViewRibbonToggleButton.Click
        DocumentController.ViewDocument(GetType(ExcelUIHelper))
    End Sub

    Private Sub ExcelAccountImportWizardRibbonButton_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles ExcelAccountImportWizardRibbonButton.Click
        ExcelDocumentHelper.ShowAccountImportWizard(GetType(ExcelUIHelper))
    End Sub

    ''' <summary>
    ''' Four controls share this handler, the split buttons and plain buttons on both ribbon
    ''' variants, and all of them perform a quick save.
    ''' </summary>
    Private Sub QuickSaveRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ExcelHomeQuickSaveRibbonSplitButton.Click, ExcelQuickSaveRibbonButton.Click, ExcelGALNENIXQuickSaveRibbonSplitButton.Click, ExcelGALNENIXQuickSaveRibbonButton.Click
        ' Close any DropDown List and commit any changes in the Metadata Pane
        '########################################################################################################
        ' BMM06 #119: Enter did not save updates in the metadata pane after using tab to activate 
        ' a control.
        SendKeys.Send("^{ENTER}")
        '########################################################################################################
        System.Windows.Forms.Application.DoEvents()

        ' The DoEvents call just before this lets the queued Ctrl+Enter be processed first, so
        ' edits in the pane are committed before the save begins.
        DocumentController.SaveDocument(GetType(ExcelUIHelper), SaveMethod.Quicksave, True)
    End Sub

    Private Sub SaveAsRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ExcelSaveAsRibbonButton.Click, ExcelGALNENIXSaveAsRibbonButton.Click
        ' Close any DropDown List and commit any changes in the Metadata Pane
        '########################################################################################################
        ' BMM06 #119: Enter did not save updates in the metadata pane after using tab to activate 
        ' a control.
        SendKeys.Send("^{ENTER}")
        '########################################################################################################
        System.Windows.Forms.Application.DoEvents()

        ' Follows the same steps as the quick save handler and differs only in passing
        ' SaveMethod.SaveAs.
        DocumentController.SaveDocument(GetType(ExcelUIHelper), SaveMethod.SaveAs, True)
    End Sub

    Private Sub ExcelOpenDocumentRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ExcelHomeOpenDocumentRibbonButton.Click, ExcelGALNENIXOpenDocumentRibbonButton.Click
        ' Unlike the other handlers, this one resolves the helper type from the name returned by
        ' GetTypeName through Type.GetType instead of using GetType directly.
        DocumentController.OpenDocument(System.Type.GetType(ExcelUIHelper.GetTypeName()), -1, Nothing, Nothing, Nothing, Nothing, False)
    End Sub

    Private Sub ExcelPreferencesRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ExcelPreferencesRibbonButton.Click
        ' Passes OfficeApplication.MSExcel along with the resolved helper type.
        Controller.LaunchPreference(System.Type.GetType(ExcelUIHelper.GetTypeName), OfficeApplication.MSExcel)

    End Sub

    Private Sub LoginRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles LoginRibbonButton.Click
        Controller.IsUserLogin(GetType(ExcelUIHelper), False)
    End Sub

    Private Sub ExcelUpdateSettingsRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ExcelUpdateSettingsRibbonButton.Click
        Controller.UpdateUserSettings(GetType(ExcelUIHelper))
        ' Refreshes the ribbon labels and images after the settings update, in the same way Load
        ' does.
        UIHelper.RefreshRibbonControlLabelAndImage(True)
    End Sub

#End Region  ' Button Event Handlers =========================================
End Class
