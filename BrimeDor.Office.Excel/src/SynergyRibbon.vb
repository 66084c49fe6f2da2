' Supplies the Excel add-in's custom ribbon. GetCustomUI returns ribbon XML embedded in the
' assembly, and Ribbon_Load keeps the ribbon object Office passes in. The get callbacks then
' answer label, image, tip, visibility, enabled and pressed queries by control id. Their answers
' depend on the Friend Shared flags hideAll, activeWorkbookClosed, ribbonLoad and viewDocument, so
' code that changes a flag must call InvalidateControl to make Office ask again. The click
' callbacks hand the work to DocumentController, GenericController or ExcelDocumentHelper, passing
' the ExcelUIHelper type so those run with Excel-specific UI.
Imports Microsoft.Office.Core
Imports System.Drawing
Imports System.Windows.Forms.Control
Imports BrimeDor.Office.OfficeModel.GenericModel
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.Personalization
Imports BrimeDor.Office.Common

<System.Runtime.InteropServices.ComVisible(True)> _
Public Class SynergyRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility


#Region "declarations"
    'Global variable
    Private uiHelper As OfficeUIHelper
    ''' <summary>
    ''' Both helpers start as Nothing and are only created in GetEnabled for the View toggles, and
    ''' only once ribbonLoad is True.
    ''' </summary>
    Private documentHelper As OfficeModel.DocumentModel.ExcelDocumentHelper

    ''' <summary>
    ''' Shared so the Shared InvalidateControl can reach it without an instance; it stays Nothing
    ''' until Ribbon_Load runs, which InvalidateControl checks before using it.
    ''' </summary>
    Private Shared ribbon As Microsoft.Office.Core.IRibbonUI
    ''' <summary>
    ''' When True, GetVisible hides the Tools, Synergy and Save and View groups and the Preferences
    ''' button; Ribbon_Load resets it to False.
    ''' </summary>
    Friend Shared hideAll As Boolean
    ''' <summary>
    ''' Treated the same as having no workbook open: it makes the Tools group visible, disables the
    ''' Import wizard, enables Open and disables the quick-save split buttons.
    ''' </summary>
    Friend Shared activeWorkbookClosed As Boolean
    ''' <summary>
    ''' Set True by Ribbon_Load; GetEnabled only creates the helpers and checks workbook count and
    ''' login inside the True branch.
    ''' </summary>
    Friend Shared ribbonLoad As Boolean
    ''' <summary>
    ''' Returned by GetPressed as the pressed state of both View toggle buttons.
    ''' </summary>
    Friend Shared viewDocument As Boolean
#End Region

#Region " IRibbonExtensibility "
    ''' <summary>
    ''' ribbonID is ignored, so every ribbon request gets the same XML; if no embedded resource
    ''' matches the name, Office receives Nothing.
    ''' </summary>
    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements IRibbonExtensibility.GetCustomUI
        Return GetResourceText("BrimeDor.Office.Excel.SynergyRibbon.xml")
    End Function

#End Region

#Region " Ribbon Callbacks "
    'Create callback methods here. For more information about adding callback methods, see http://go.microsoft.com/fwlink/?LinkID=271226
    Public Sub Ribbon_Load(ByVal ribbonUI As Microsoft.Office.Core.IRibbonUI)
        ' The stored ribbon lets InvalidateControl and the refresh button make Office re-query the
        ' callbacks, and ribbonLoad switches GetEnabled to the branch that creates the helpers.
        ribbon = ribbonUI
        hideAll = False
        ribbonLoad = True
    End Sub


    ''' <summary>
    ''' Change String when control is Invalidate
    ''' </summary>
    ''' <param name="control"></param>
    ''' <returns></returns>
    Public Function GetLabel(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        ' An id not listed falls out of the Select and the function returns Nothing, the default
        ' for String.
        Select Case control.Id
            Case "tabCalvetroSynergyEnterprise"
                ' The major version is derived from the running Excel's Application.Version
                ' string, so the tab caption follows the host.
                Dim majorVer As Integer = OfficeCore.GetOfficeApplicationMajorVersion(Globals.CalvetroAddIn.Application.Version)
                Select Case majorVer
                    Case 15
                        ' For Microsoft Office 2013 version displaying the product name in uppercase
                        Return "SYNERGY"
                    Case Else
                        Return "Synergy"
                End Select
            Case "ToolsGroup"
                ' Each caption comes from OfficeCore.Term.String paired with an English literal;
                ' the GALNENIX and Home variants of a button share one entry, so they always show
                ' the same text.
                Return OfficeCore.Term.String(10674, "Tools")
            Case "ExcelAccountImportWizardRibbonButton"
                Return OfficeCore.Term.String(35105, "Accounts import wizard")
            Case "OptionsGroup"
                Return OfficeCore.Term.String(8882, "Options")
            Case "GALNENIXOptionsGroupRibbonGallery"
                Return OfficeCore.Term.String(38529, "More")
            Case "ExcelPreferencesRibbonButton"
                Return OfficeCore.Term.String(35284, "Preferences")
            Case "ExcelUpdateSettingsRibbonButton"
                Return OfficeCore.Term.String(8746, "Refresh")
            Case "GALNENIXSaveAndViewGroup"
                Return OfficeCore.Term.String(38480, "Save and View")
            Case "ExcelGALNENIXOpenDocumentRibbonButton", "ExcelHomeOpenDocumentRibbonButton"
                Return OfficeCore.Term.String(24466, "Open")
            Case "ExcelGALNENIXQuickSaveRibbonSplitButton_btn", "ExcelGALNENIXQuickSaveRibbonButton", "ExcelHomeQuickSaveRibbonSplitButton_btn", "ExcelQuickSaveRibbonButton"
                Return OfficeCore.Term.String(24522, "Save")
            Case "ExcelGALNENIXSaveAsRibbonButton", "ExcelSaveAsRibbonButton"
                Return OfficeCore.Term.String(9879, "Save as")
            Case "ExcelGALNENIXViewRibbonToggleButton", "ExcelHomeViewRibbonToggleButton"
                Return OfficeCore.Term.String(33, "View")
        End Select
    End Function
    ''' <summary>
    ''' Change Image when control is Invalidate.  
    ''' </summary>
    ''' <param name="control"></param>
    ''' <returns></returns>
    Public Function GetImage(ByVal control As Microsoft.Office.Core.IRibbonControl) As Bitmap
        ' A new Bitmap is built from the resource bitmap on every query, so each call returns a
        ' separate image object; ids not listed get Nothing.
        Select Case control.Id
            Case "ExcelAccountImportWizardRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("Accounts_Import_Wizard_Large"))
            Case "GALNENIXOptionsGroupRibbonGallery"
                Return New Bitmap(OfficeCore.GetResourceBitmap("Options_32"))
            Case "ExcelPreferencesRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("Customize_Large"))
            Case "ExcelUpdateSettingsRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("Preference_Large"))
            Case "ExcelGALNENIXOpenDocumentRibbonButton", "ExcelHomeOpenDocumentRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("OpenDocument_Large"))
            Case "ExcelGALNENIXQuickSaveRibbonSplitButton_btn", "ExcelHomeQuickSaveRibbonSplitButton_btn"
                Return New Bitmap(OfficeCore.GetResourceBitmap("QuickSave_Large"))
            Case "ExcelGALNENIXQuickSaveRibbonButton", "ExcelGALNENIXSaveAsRibbonButton", "ExcelQuickSaveRibbonButton", "ExcelSaveAsRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("QuickSave"))
            Case "ExcelGALNENIXViewRibbonToggleButton", "ExcelHomeViewRibbonToggleButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("View_Large"))
            Case Else
                Return Nothing
        End Select
    End Function
    ''' <summary>
    ''' Change ScreenTip when control is Invalidate
    ''' </summary>
    ''' <param name="control"></param>
    ''' <returns></returns>
    Public Function GetScreenTip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        ' Screen tips reuse the same Term entries as the matching labels; ids not listed return
        ' Nothing.
        Select Case control.Id
            Case "ExcelAccountImportWizardRibbonButton"
                Return OfficeCore.Term.String(35105, "Accounts import wizard")
            Case "ExcelPreferencesRibbonButton"
                Return OfficeCore.Term.String(35284, "Preferences")
            Case "ExcelUpdateSettingsRibbonButton"
                Return OfficeCore.Term.String(8746, "Refresh")
            Case "ExcelGALNENIXOpenDocumentRibbonButton", "ExcelHomeOpenDocumentRibbonButton"
                Return OfficeCore.Term.String(24466, "Open")
            Case "ExcelGALNENIXQuickSaveRibbonSplitButton_btn", "ExcelHomeQuickSaveRibbonSplitButton_btn"
                Return OfficeCore.Term.String(24522, "Save")
            Case "ExcelGALNENIXViewRibbonToggleButton", "ExcelHomeViewRibbonToggleButton"
                Return OfficeCore.Term.String(33, "View")
        End Select
    End Function
    ''' <summary>
    ''' Change SuperTip when control is Invalidate 
    ''' </summary>
    ''' <param name="control"></param>
    ''' <returns></returns>
    Public Function GetSuperTip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        ' Super tips use their own Term entries distinct from the labels; ids not listed return
        ' Nothing.
        Select Case control.Id
            Case "ExcelAccountImportWizardRibbonButton"
                Return OfficeCore.Term.String(36357, "To launch out the Accounts Import Wizard screen")
            Case "ExcelPreferencesRibbonButton"
                Return OfficeCore.Term.String(36356, "To launch out the Preferences screen")
            Case "ExcelUpdateSettingsRibbonButton"
                Return OfficeCore.Term.String(37350, "Update local terms and user settings")
            Case "ExcelGALNENIXOpenDocumentRibbonButton", "ExcelHomeOpenDocumentRibbonButton"
                Return OfficeCore.Term.String(36353, "To launch out the Open screen")
            Case "ExcelGALNENIXQuickSaveRibbonSplitButton_btn", "ExcelHomeQuickSaveRibbonSplitButton_btn"
                Return OfficeCore.Term.String(36354, "Save a document to Calvetro Synergy Enterprise")
            Case "ExcelGALNENIXViewRibbonToggleButton", "ExcelHomeViewRibbonToggleButton"
                Return OfficeCore.Term.String(36355, "View document created in Calvetro Synergy Enterprise")
        End Select
    End Function
    ''' <summary>
    ''' Control the visibility of control
    ''' </summary>
    ''' <param name="control"></param>
    ''' <returns></returns>
    Public Function GetVisible(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        ' Any id not listed reaches End Function and gets False, the Boolean default, so an
        ' unlisted control that uses this callback would be hidden.
        Select Case control.Id
            Case "ToolsGroup"
                ' The order of checks matters: hideAll, then the import-wizard right, then license
                ' type, all before the workbook check. For example, a ViewerOnly user with no
                ' workbooks open gets False, because the license check runs first.
                If hideAll Then
                    Return False
                End If

                ' The function right is only checked when Resource.FullName is set; when it is
                ' Nothing this check is skipped and visibility is decided by the checks below.
                If OfficeCore.Resource.FullName IsNot Nothing AndAlso Not OfficeCore.Resource.CheckFunction(FunctionRight.AllowAccImportWizard) Then
                    Return False
                End If

                If OfficeCore.Resource.UserLicenseType = UserLicenseType.ViewerOnly Then
                    Return False
                End If

                ' With no workbook, or the active one closed, the group is shown without further
                ' checks; with Workbooks.Count = 2 and the flag False, control falls through to
                ' the final return.
                If Globals.CalvetroAddIn.Application.Workbooks.Count = 0 OrElse activeWorkbookClosed Then
                    Return True
                End If


                If OfficeCore.Resource.FullName IsNot Nothing AndAlso Not OfficeCore.Resource.CheckFunction(FunctionRight.AllowAccImportWizard) Then
                    Return False
                End If

                Return True
            Case "CalvetroSynergyEnterpriseGroup"
                If hideAll Then
                    Return False
                End If
                Return True
            Case "GALNENIXSaveAndViewGroup"
                If hideAll Then
                    Return False
                End If
                Return True
            Case "ExcelPreferencesRibbonButton"
                If hideAll Then
                    Return False
                End If
                Return True
            Case "ExcelAccountImportWizardRibbonButton"
                ' The Import wizard button is visible only for a FullSuite license, independent of
                ' hideAll.
                Return (OfficeCore.Resource.UserLicenseType = UserLicenseType.FullSuite)
        End Select
    End Function
    ''' <summary>
    ''' Control the Enabled of Control
    ''' </summary>
    ''' <param name="control"></param>
    ''' <returns></returns>
    Public Function GetEnabled(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Select Case control.Id
            Case "ExcelAccountImportWizardRibbonButton"
                ' The Import wizard and the Open buttons use opposite conditions. With two
                ' workbooks open and activeWorkbookClosed False, the wizard is enabled and Open is
                ' disabled; with no workbooks the reverse holds.
                If Globals.CalvetroAddIn.Application.Workbooks.Count = 0 OrElse activeWorkbookClosed Then
                    Return False
                End If

                Return True
            Case "ExcelGALNENIXOpenDocumentRibbonButton", "ExcelHomeOpenDocumentRibbonButton"
                If Not (Globals.CalvetroAddIn.Application.Workbooks.Count = 0 OrElse activeWorkbookClosed) Then
                    Return False
                End If

                Return True
            Case "ExcelGALNENIXViewRibbonToggleButton", "ExcelHomeViewRibbonToggleButton"
                ' After load, the helpers are created on first use and the toggle is enabled only
                ' if a workbook is open, the user is logged in, and IsSaveToServer agrees.
                If ribbonLoad Then
                    If documentHelper Is Nothing Then
                        documentHelper = New OfficeModel.DocumentModel.ExcelDocumentHelper
                    End If
                    If uiHelper Is Nothing Then
                        ' The UI helper type is resolved from its name string; if Type.GetType
                        ' cannot resolve it, it returns Nothing and Activator.CreateInstance
                        ' throws ArgumentNullException.
                        uiHelper = CType(Activator.CreateInstance(Type.GetType(ExcelUIHelper.GetTypeName)), OfficeUIHelper)
                    End If

                    ' AndAlso short-circuits, so IsSaveToServer is only called when a workbook is
                    ' open and the user is logged in.
                    Return (Globals.CalvetroAddIn.Application.Workbooks.Count > 0) AndAlso OfficeCore.IsCurrentUserLogedIn AndAlso documentHelper.IsSaveToServer(uiHelper)
                Else
                    Return documentHelper.IsSaveToServer(uiHelper)
                End If
            Case "ExcelHomeQuickSaveRibbonSplitButton", "ExcelGALNENIXQuickSaveRibbonSplitButton"
                ' These are the split-button containers, not their "_btn" parts; they are disabled
                ' only while the active workbook is flagged as closed. Ids not listed anywhere
                ' here get False.
                If activeWorkbookClosed Then
                    Return False
                Else
                    Return True
                End If


        End Select
    End Function
    ''' <summary>
    ''' For ids not listed, Nothing converts to False.
    ''' </summary>
    Public Function GetPressed(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Select Case control.Id
            Case "ExcelGALNENIXViewRibbonToggleButton", "ExcelHomeViewRibbonToggleButton"
                ' viewDocument is shared, so both View toggles always report the same pressed
                ' state.
                Return viewDocument
        End Select
        Return Nothing
    End Function
#End Region

#Region " Ribbon options group callbacks "

    'Callback for ExcelAccountImportWizardRibbonButton onAction
    Public Sub ExcelAccountImportWizardRibbonButton_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        OfficeModel.DocumentModel.ExcelDocumentHelper.ShowAccountImportWizard(GetType(ExcelUIHelper))
    End Sub
    'Callback for ExcelPreferencesRibbonButton onAction
    Public Sub ExcelPreferencesRibbonButton_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        GenericController.Current.LaunchPreference(Type.GetType(ExcelUIHelper.GetTypeName()), OfficeApplication.MSExcel)
    End Sub

    'Callback for ExcelUpdateSettingsRibbonButton onAction
    Public Sub ExcelUpdateSettingsRibbonButton_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' Invalidate runs after the settings update so every callback re-reads the refreshed
        ' terms, rights and license; it relies on Ribbon_Load having already stored the ribbon.
        GenericController.Current.UpdateUserSettings(GetType(ExcelUIHelper))
        ribbon.Invalidate()
    End Sub

#End Region

#Region " Ribbon open,save callbacks "
    'Callback for ExcelHomeOpenDocumentRibbonButton onAction
    Public Sub ExcelOpenDocumentRibbonButton_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)

        ' Modified the call by adding the UI helper type
        DocumentController.Current.OpenDocument(Type.GetType(ExcelUIHelper.GetTypeName), -1, Nothing, Nothing, Nothing, Nothing, False)
    End Sub

    'Callback for ExcelGALNENIXQuickSaveRibbonSplitButton_btn onAction
    Public Sub ExcelGALNENIXQuickSaveRibbonSplitButton_btn_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        'Added as a resolution for ESM-5823

        System.Windows.Forms.SendKeys.Send("^{ENTER}")
        'Added below line as a resolution for ESM-5660
        System.Windows.Forms.Application.DoEvents()
        ' Modified the call by adding the UI helper type
        DocumentController.Current.SaveDocument(GetType(ExcelUIHelper), SaveMethod.QuickSave, True, New Object() {})
    End Sub

    ''' <summary>
    ''' Like the quick-save callback, this sends Ctrl+Enter and then pumps the message queue with
    ''' DoEvents, so the keystroke is processed before SaveDocument runs; only the SaveMethod
    ''' differs.
    ''' </summary>
    Public Sub SaveAsRibbonButton_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        'Added as a resolution for ESM-5823
        System.Windows.Forms.SendKeys.Send("^{ENTER}")
        'Added below line as a resolution for ESM-5660
        System.Windows.Forms.Application.DoEvents()
        ' Modified the call by adding the UI helper type
        DocumentController.Current.SaveDocument(GetType(ExcelUIHelper), SaveMethod.SaveAs, True, New Object() {})
    End Sub
    'Callback for ExcelViewRibbonToggleButton onPressed
    Public Sub ExcelViewRibbonToggleButton_Click(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal pressed As Boolean)
        ' The flag is set to True whatever the pressed argument is, so GetPressed reports the
        ' toggle as pressed after any click.
        viewDocument = True
        ' Modified the call by adding the UI helper type
        DocumentController.Current.ViewDocument(GetType(ExcelUIHelper))
    End Sub

#End Region


#Region " Helpers "

    ''' <summary>
    ''' Searches the manifest resource names with an ordinal, case-insensitive compare and returns
    ''' the full text of the first match, or Nothing when no name matches.
    ''' </summary>
    Private Shared Function GetResourceText(ByVal resourceName As String) As String
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim resourceNames() As String = asm.GetManifestResourceNames()
        For i As Integer = 0 To resourceNames.Length - 1
            If String.Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                ' The Using block disposes the reader, and with it the resource stream, even when
                ' ReadToEnd returns from inside the loop.
                Using resourceReader As IO.StreamReader = New IO.StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If resourceReader IsNot Nothing Then
                        Return resourceReader.ReadToEnd()
                    End If
                End Using
            End If
        Next
        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' Safe to call before the ribbon has loaded: it returns without doing anything while ribbon is
    ''' Nothing.
    ''' </summary>
    Friend Shared Sub InvalidateControl(ByVal controlId As String)
        If ribbon Is Nothing Then
            Exit Sub
        End If
        Select Case controlId
            Case "ToolsGroup"
                ' Only "ToolsGroup" gets a targeted refresh; any other id, known or not,
                ' invalidates the whole ribbon.
                ribbon.InvalidateControl("ToolsGroup")
            Case Else
                ribbon.Invalidate()
        End Select
    End Sub

End Class
