Imports Microsoft.VisualBasic
Imports Microsoft.VisualStudio.Tools.Applications
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Microsoft.Office.Core
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports BrimeDor.Office
Imports BrimeDor.Office.OfficeModel.GenericModel
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.ProductModel
Imports BrimeDor.Office.Common
Imports System.IO
''' <summary>
''' This class contains the ribbon callbacks for the 'Synergy' Ribbon Tab in PowerPoint
''' </summary>
<ComVisible(True)>
Public Class SynergyRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility

    ''' <summary>
    ''' Shared so that the Shared InvalidateControl can reach the ribbon captured in
    ''' Ribbon_Load. It stays Nothing until Office calls that callback.
    ''' </summary>
    Private Shared ribbon As IRibbonUI
    Dim pptDocHelper As OfficeModel.DocumentModel.PowerPointDocumentHelper
    Dim uiHelper As OfficeUIHelper
    ''' <summary>
    ''' These flags are Friend Shared so other add-in code can set them. GetEnabled and
    ''' GetPressed read them each time Office re-queries the ribbon.
    ''' </summary>
    Friend Shared activePresentationClosed As Boolean
    Friend Shared ribbonLoad As Boolean
    Friend Shared homeViewEnabled As Boolean
    Friend Shared galnenixViewEnabled As Boolean
    Friend Shared timerElapsed As Boolean
    Friend Shared viewButtonEnabledStateOnStartTimer As Boolean
    Friend Shared homeQuickSaveEnabled As Boolean
    Friend Shared viewDocument As Boolean
#Region "Ribbon Constructor"
    ''' <summary>
    ''' Default Constructor of SynergyRibbon Class
    ''' </summary>
    Sub New()
    End Sub
#End Region

#Region "Get Custom UI"
    ''' <summary>
    ''' Overwrites the default UI by calling this function
    ''' </summary>
    ''' <returns>ResourceString</returns>
    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements Microsoft.Office.Core.IRibbonExtensibility.GetCustomUI
        ' ribbonID is ignored, so every ribbon Office asks for gets the same XML. The name
        ' must match the embedded resource's manifest name, ignoring case.
        Return GetResourceText("BrimeDor.Office.PowerPoint.SynergyRibbon.xml") ' To overwrite the default UI
    End Function
#End Region

#Region "Ribbon Load Event"
    Public Sub Ribbon_Load(ribbonUI As IRibbonUI)
        ribbon = ribbonUI
        ' Marking the load and clearing timerElapsed makes the next GetEnabled work out the
        ' view state from the open presentations and the login, not from the state stored for
        ' the timer.
        ribbonLoad = True
        timerElapsed = False
    End Sub
#End Region

#Region "GetLabel"
    ''' <summary>
    ''' This function changes the multilingual option of the label of the controls which are being added
    ''' </summary>
    ''' <param name="control">IRibbonControl</param>
    ''' <returns>String value i.e. Label</returns>
    Public Function GetLabel(ByVal control As IRibbonControl) As String
        Dim OfficeAppMajorVersion As Integer
        Select Case control.Id
                'gets Synergy Tab Label with changing name based on office version 
            Case "tabCalvetroSynergyEnterprise"
                OfficeAppMajorVersion = OfficeCore.GetOfficeApplicationMajorVersion(Globals.CalvetroAddIn.Application.Version)

                ' Only major version 15 gets the upper-case tab name. Every other version,
                ' older or newer, gets mixed case.
                If OfficeAppMajorVersion = 15 Then
                    Return "SYNERGY"
                Else
                    Return "Synergy"
                End If

                ' returns labels of menu groups
            Case "OptionsGroup"
                ' The term numbers used here are reused in GetScreenTip, so a control's label
                ' and its tip read the same.
                Return OfficeCore.Term.String(8882, "Options")
            Case "GALNENIXOptionsGroupRibbonGallery"
                Return OfficeCore.Term.String(38529, "More")
                ' returns labels of controls in the menu
            Case "PowerPointPreferencesRibbonButton"
                Return OfficeCore.Term.String(35284, "Preferences")
            Case "PowerPointUpdateSettingsRibbonButton"
                Return OfficeCore.Term.String(8746, "Refresh")
                ' returns labels of save and view group controls 
            Case "GALNENIXSaveAndViewGroup"
                Return OfficeCore.Term.String(38480, "Save and View")
            Case "PowerPointGALNENIXOpenDocumentRibbonButton", "PowerPointHomeOpenDocumentRibbonButton"
                Return OfficeCore.Term.String(24466, "Open")
            Case "PowerPointGALNENIXQuickSaveRibbonSplitButton_btn", "PowerPointGALNENIXQuickSaveRibbonButton",
                "PowerPointHomeQuickSaveRibbonSplitButton_btn", "PowerPointQuickSaveRibbonButton"
                Return OfficeCore.Term.String(24522, "Save")
            Case "PowerPointGALNENIXSaveAsRibbonButton", "PowerPointSaveAsRibbonButton"
                Return OfficeCore.Term.String(9879, "Save as")
            Case "PowerPointGALNENIXViewRibbonToggleButton", "PowerPointHomeViewRibbonToggleButton"
                Return OfficeCore.Term.String(33, "View")
            ' Unmatched ids fall through, and the function returns Nothing.
            Case Else
        End Select
    End Function
#End Region

#Region "Get Image"
    ''' <summary>
    ''' This Function is used for onChangeImage of Ribbon
    ''' </summary>
    ''' <param name="control">IRibbonControl</param>
    ''' <returns>Bitmap type object</returns>
    Public Function GetImage(ByVal control As IRibbonControl) As Bitmap
        Select Case control.Id
            Case "GALNENIXOptionsGroupRibbonGallery"
                ' Each call returns a new Bitmap built from the resource image.
                Return (New Bitmap(CType(OfficeCore.GetResourceBitmap("Options_32"), Image)))
            Case "PowerPointPreferencesRibbonButton"
                Return (New Bitmap(CType(OfficeCore.GetResourceBitmap("Customize_Large"), Image)))
            Case "PowerPointUpdateSettingsRibbonButton"
                Return (New Bitmap(CType(OfficeCore.GetResourceBitmap("Preference_Large"), Image)))
            Case "PowerPointGALNENIXOpenDocumentRibbonButton", "PowerPointHomeOpenDocumentRibbonButton"
                Return (New Bitmap(CType(OfficeCore.GetResourceBitmap("OpenDocument_Large"), Image)))
            Case "PowerPointGALNENIXQuickSaveRibbonSplitButton_btn", "PowerPointHomeQuickSaveRibbonSplitButton_btn"
                Return (New Bitmap(CType(OfficeCore.GetResourceBitmap("QuickSave_Large"), Image)))
            Case "PowerPointGALNENIXQuickSaveRibbonButton", "PowerPointGALNENIXSaveAsRibbonButton", "PowerPointQuickSaveRibbonButton",
                "PowerPointSaveAsRibbonButton"
                Return (New Bitmap(CType(OfficeCore.GetResourceBitmap("QuickSave"), Image)))
            Case "PowerPointGALNENIXViewRibbonToggleButton", "PowerPointHomeViewRibbonToggleButton"
                Return (New Bitmap(CType(OfficeCore.GetResourceBitmap("View_Large"), Image)))
            Case Else
        End Select
    End Function
#End Region

#Region "ScreenTip Callback"
    ''' <summary>
    ''' ScreenTip Callback of control
    ''' </summary>
    ''' <param name="control">IRibbonControl</param>
    ''' <returns>label of the control  i.e string value</returns>
    Public Function GetScreenTip(ByVal control As IRibbonControl) As String
        Select Case control.Id
            Case "PowerPointPreferencesRibbonButton"
                Return OfficeCore.Term.String(35284, "Preferences")
            Case "PowerPointUpdateSettingsRibbonButton"
                Return OfficeCore.Term.String(8746, "Refresh")
            Case "PowerPointGALNENIXOpenDocumentRibbonButton", "PowerPointHomeOpenDocumentRibbonButton"
                Return OfficeCore.Term.String(24466, "Open")
            Case "PowerPointGALNENIXQuickSaveRibbonSplitButton_btn", "PowerPointHomeQuickSaveRibbonSplitButton_btn"
                Return OfficeCore.Term.String(24522, "Save")
            Case "PowerPointGALNENIXViewRibbonToggleButton", "PowerPointHomeViewRibbonToggleButton"
                Return OfficeCore.Term.String(33, "View")
            Case Else
        End Select
    End Function
#End Region

#Region "GetSuperTip Callback"
    ''' <summary>
    ''' SuperTip Callback of control
    ''' </summary>
    ''' <param name="control">IRibbonControl</param>
    ''' <returns>string value i.e. a label</returns>
    Public Function GetSuperTip(ByVal control As IRibbonControl) As String
        Select Case control.Id
            ' Options Group Super Tip
            Case "PowerPointPreferencesRibbonButton"
                Return OfficeCore.Term.String(36356, "To launch out the Preferences screen")
            Case "PowerPointUpdateSettingsRibbonButton"
                Return OfficeCore.Term.String(37350, "Update local terms and user settings")
            Case "PowerPointGALNENIXOpenDocumentRibbonButton", "PowerPointHomeOpenDocumentRibbonButton"
                Return OfficeCore.Term.String(36353, "To launch out the Open screen")
            ' Save group  supertip 
            Case "PowerPointGALNENIXQuickSaveRibbonSplitButton_btn", "PowerPointHomeQuickSaveRibbonSplitButton_btn"
                Return OfficeCore.Term.String(36354, "Save a document to Calvetro Synergy Enterprise")
            ' View Group supertip 
            Case "PowerPointGALNENIXViewRibbonToggleButton", "PowerPointHomeViewRibbonToggleButton"
                Return OfficeCore.Term.String(36355, "View document created in Calvetro Synergy Enterprise")
            ' Controls with no supertip, such as the groups and the gallery, get Nothing.
            Case Else
        End Select
    End Function
#End Region

#Region "Controls Enable"
    ''' <summary>
    ''' This Function is used for to Enable or Disable the Control in Ribbon
    ''' </summary>
    ''' <param name="control">IRibbonControl</param>
    ''' <returns>Boolean value</returns>
    Public Function GetEnabled(ByVal control As IRibbonControl) As Boolean
        Select Case control.Id
            Case "PowerPointGALNENIXViewRibbonToggleButton", "PowerPointHomeViewRibbonToggleButton"
                ' After the timer has run, the view state comes from the state captured when
                ' the timer started. This only holds while the quick-save split button was
                ' last reported enabled; otherwise the view is disabled.
                If timerElapsed Then
                    ' homeQuickSaveEnabled changes only when Office queries the quick-save
                    ' split button. This line therefore reads whatever that earlier callback
                    ' stored.
                    If homeQuickSaveEnabled Then
                        galnenixViewEnabled = viewButtonEnabledStateOnStartTimer
                    Else
                        galnenixViewEnabled = False
                    End If
                Else
                    ' Both helpers are created on first use and then reused for later calls.
                    If (pptDocHelper Is Nothing) Then
                        pptDocHelper = New OfficeModel.DocumentModel.PowerPointDocumentHelper()
                    End If
                    If uiHelper Is Nothing Then
                        uiHelper = New PowerPointUIHelper
                    End If
                    If ribbonLoad Then
                        ' On the load path the view needs at least one presentation and a
                        ' logged-in user. AndAlso skips the login check when no presentation
                        ' is open.
                        If Globals.CalvetroAddIn.Application.Presentations.Count > 0 AndAlso OfficeCore.IsCurrentUserLogedIn() Then
                            galnenixViewEnabled = pptDocHelper.IsSaveToServer(uiHelper)
                        Else
                            galnenixViewEnabled = False
                        End If
                    Else
                        ' Off the load path there is no login check. A closed active
                        ' presentation disables the view even if other presentations remain
                        ' open.
                        If Globals.CalvetroAddIn.Application.Presentations.Count = 0 OrElse activePresentationClosed Then
                            galnenixViewEnabled = False
                        Else
                            galnenixViewEnabled = pptDocHelper.IsSaveToServer(uiHelper)
                        End If
                    End If
                End If
                ' The result is kept in the shared field, so the last computed state outlives
                ' this call.
                Return galnenixViewEnabled
            ' These are the split-button containers, not the _btn children named in the label
            ' and image callbacks. Any other id returns False.
            Case "PowerPointGALNENIXQuickSaveRibbonSplitButton", "PowerPointHomeQuickSaveRibbonSplitButton"
                ' Quick save stays enabled until the active presentation is reported closed.
                homeQuickSaveEnabled = Not activePresentationClosed
                Return homeQuickSaveEnabled
        End Select
    End Function
#End Region

#Region "GetPressed Callback"
    Public Function GetPressed(ByVal control As IRibbonControl) As Boolean
        Select Case control.Id
            Case "PowerPointGALNENIXViewRibbonToggleButton", "PowerPointHomeViewRibbonToggleButton"
                ' Any other id returns False.
                Return viewDocument
        End Select
    End Function
#End Region

#Region "Preferences Click"
    ''' <summary>
    ''' This Function is used for to launch the Preference Form
    ''' </summary>
    ''' <param name="control">IRibbonControl</param>
    Public Sub PowerPointPreferencesRibbonButton_Click(ByVal control As IRibbonControl)
        GenericController.Current().LaunchPreference(GetType(PowerPointUIHelper), OfficeApplication.MSPowerPoint)
    End Sub
#End Region

#Region "UpdateLocalTermsandSettings Click"
    ''' <summary>
    ''' This Function is used for to update the Local Terms and Settings
    ''' </summary>
    ''' <param name="control">IRibbonControl</param>
    Public Sub PowerPointUpdateSettingsRibbonButton_Click(ByVal control As IRibbonControl)
        GenericController.Current().UpdateUserSettings(GetType(PowerPointUIHelper))
        ' Invalidating the whole ribbon makes Office request every label, tip and image again,
        ' so refreshed terms show at once.
        ribbon.Invalidate()

    End Sub
#End Region

#Region "Open Document Click"
    ''' <summary>
    ''' This Function is used for to launch the GALNENIX Open Form
    ''' </summary>
    ''' <param name="control">IRibbonControl</param>
    Public Sub PowerPointOpenDocumentRibbonButton_Click(ByVal control As IRibbonControl)
        ' Cleared before opening, so the enable callbacks treat a presentation as open again.
        activePresentationClosed = False
        DocumentController.Current().OpenDocument(GetType(PowerPointUIHelper), -1, Nothing, Nothing, Nothing, Nothing, False)
    End Sub
#End Region

#Region "QuickSave Click"
    ''' <summary>
    ''' This Function is used for Save The Document
    ''' </summary>
    ''' <param name="control">IRibbonControl</param>
    Public Sub PowerPointGALNENIXQuickSaveRibbonSplitButton_btn_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        DocumentController.Current().SaveDocument(GetType(PowerPointUIHelper), SaveMethod.QuickSave, True, New Object() {})
    End Sub
#End Region

#Region "Save As Click"
    ''' <summary>
    ''' This Function is used for to launch the GALNENIX Save as Form
    ''' </summary>
    ''' <param name="control">IRibbonControl</param>
    Public Sub PowerPointSaveAsRibbonButton_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        DocumentController.Current().SaveDocument(GetType(PowerPointUIHelper), SaveMethod.SaveAs, True, New Object() {})
    End Sub
#End Region

#Region "GALNENIX View Click"
    ''' <summary>
    ''' This Function is used for to launch the Document in Thick Client in Edit Mode 
    ''' </summary>
    ''' <param name="control">Ribbon Control</param>
    ''' <param name="pressed">Boolean value if control is pressed</param>
    Public Sub PowerPointViewRibbonToggleButton_Click(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal pressed As Boolean)
        ' Set on every click whatever the pressed argument says. GetPressed reports it the
        ' next time Office asks.
        viewDocument = True
        DocumentController.Current().ViewDocument(GetType(PowerPointUIHelper))
    End Sub
#End Region

#Region "getResourceText"
    ''' <summary>
    ''' Retrieving Text from Embedded Resource 
    ''' </summary>
    ''' <param name="resourceName">Getting resourceName from XML File</param>
    ''' <returns>whether the text present else nothing</returns>
    Private Shared Function GetResourceText(ByVal resourceName As String) As String
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim resourceNames() As String = asm.GetManifestResourceNames()
        For i As Integer = 0 To resourceNames.Length - 1
            ' Manifest names are matched ignoring case. The first match is read to the end,
            ' and the reader is disposed on leaving the Using block.
            If [String].Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                Using resourceReader As StreamReader = New StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If resourceReader IsNot Nothing Then
                        Return resourceReader.ReadToEnd()
                    End If
                End Using
            End If
        Next
        ' Returns Nothing when no embedded resource has that name.
        Return Nothing
    End Function
#End Region

#Region "InvalidateControl"
    Friend Shared Sub InvalidateControl(ByVal controlId As String)
        ' Calls made before Ribbon_Load has captured the ribbon are ignored.
        If ribbon Is Nothing Then
            Return
        End If
        ' An empty or Nothing id refreshes every control. Any other id re-queries only the
        ' control with that id.
        If String.IsNullOrEmpty(controlId) OrElse controlId Is Nothing Then
            ribbon.Invalidate()
        Else
            ribbon.InvalidateControl(controlId)
        End If
    End Sub
#End Region

End Class
