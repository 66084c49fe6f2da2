' Ribbon event handlers for the PowerPoint add-in, each forwarding a click to a shared controller
' obtained through Current(). Every call passes GetType(PowerPointUIHelper) so the controller
' knows which UI helper type to use. On load, user settings are read at most once per add-in. The
' add-in-wide isSettingsLoaded flag stops later ribbon loads from reading them again. Controls are
' then invalidated whether or not that load succeeded.
Imports BrimeDor.Office.PlugInModel
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.GenericModel

Public Partial Class CalvetroRibbon

#Region "Private Members"

    ''' <summary>
    ''' Stays Nothing until the UIHelper property first reads it.
    ''' </summary>
    Private _powerpointUIHelper As PowerPointUIHelper

#End Region

#Region " Public Members "

    ''' <summary>
    ''' Calls GenericController.Current() on every read instead of holding a reference in this
    ''' class.
    ''' </summary>
    Public ReadOnly Property Controller() As GenericController
        Get
            Return GenericController.Current()
        End Get
    End Property

    Public ReadOnly Property DocumentController() As DocumentController
        Get
            Return DocumentController.Current()
        End Get
    End Property

    Public ReadOnly Property UIHelper() As PowerPointUIHelper
        Get
            ' Creates the helper on first access, so every later call returns that same instance.
            If _powerpointUIHelper Is Nothing Then
                _powerpointUIHelper = New PowerPointUIHelper()
            End If
            Return _powerpointUIHelper
        End Get
    End Property

#End Region

    Private Sub CalvetroRibbon_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles Me.Load
        Try
            ' The flag lives on the add-in, not on the ribbon. If an exception skips the
            ' assignment below, the flag stays False and the next ribbon load tries again.
            If Not Globals.CalvetroAddIn.isSettingsLoaded Then
                ' Runs before Setting.Load, so the file read happens after this step.
                UpdateRoamingLocal()
                Setting.Load(Personalization.GetUserSettingsFrom.File, True)
                Globals.CalvetroAddIn.isSettingsLoaded = True
            End If
        Catch ex As Exception
        Finally
            ' Sits in Finally, so controls are invalidated and ribbonLoad is cleared even when
            ' settings loading throws.
            InvalidateControl(Nothing)
            ribbonLoad = False
        End Try
    End Sub

#Region " '' View Button Clicks "
    Private Sub PowerPointViewRibbonToggleButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles PowerPointHomeViewRibbonToggleButton.Click, PowerPointGALNENIXViewRibbonToggleButton.Click
        ' Both the Home and GALNENIX view toggles start the same view action.
        DocumentController.ViewDocument(GetType(PowerPointUIHelper))
    End Sub

#End Region

#Region " '' Save Button Clicks "

    ''' <summary>
    ''' The Home and GALNENIX tabs share this handler, and both split buttons as well as their Save items
    ''' raise it.
    ''' </summary>
    Private Sub PowerPointQuickSaveRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles PowerPointQuickSaveRibbonButton.Click, PowerPointGALNENIXQuickSaveRibbonButton.Click, PowerPointHomeQuickSaveRibbonSplitButton.Click, PowerPointGALNENIXQuickSaveRibbonSplitButton.Click
        DocumentController.SaveDocument(GetType(PowerPointUIHelper), SaveMethod.QuickSave, True)
    End Sub

    Private Sub PowerPointSaveAsRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles PowerPointSaveAsRibbonButton.Click, PowerPointGALNENIXSaveAsRibbonButton.Click
        ' Uses the same call as quick save and differs only in SaveMethod.SaveAs.
        DocumentController.SaveDocument(GetType(PowerPointUIHelper), SaveMethod.SaveAs, True)
    End Sub

    Private Sub PowerPointOpenDocumentRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles PowerPointHomeOpenDocumentRibbonButton.Click, PowerPointGALNENIXOpenDocumentRibbonButton.Click
        ' Handles the Open buttons on both tabs with the same fixed arguments.
        DocumentController.OpenDocument(GetType(PowerPointUIHelper), -1, Nothing, Nothing, Nothing, Nothing, False)
    End Sub

#End Region

    '' Option Buttons Click
    Private Sub PowerPointPreferencesRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles PowerPointPreferencesRibbonButton.Click
        Controller.LaunchPreference(GetType(PowerPointUIHelper), OfficeModel.GenericModel.OfficeApplication.MSPowerPoint)
    End Sub

    Private Sub LoginRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles LoginRibbonButton.Click
        Controller.IsUserLogin(GetType(PowerPointUIHelper), False)
    End Sub

    Private Sub PowerPointUpdateSettingsRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles PowerPointUpdateSettingsRibbonButton.Click
        Controller.UpdateUserSettings(GetType(PowerPointUIHelper))
        ' Runs only after UpdateUserSettings returns, so the labels and images are refreshed after
        ' the settings update.
        UIHelper.RefreshRibbonControlLabelAndImage(True)
    End Sub

End Class
