' Supplies the Excel-specific pieces that the OfficeUIHelper base needs: the add-in's application,
' active workbook, wrapper, task pane manager and ribbon, all taken from Globals. The Data
' properties read and write the dictionary that ExcelWrapper keeps for the active workbook,
' turning integer field numbers into ExcelDocumentHelper.DataFields names. The open, save and view
' hooks mostly return the base result; the overriding ones refresh ribbon state by setting flags
' on SynergyRibbon and then invalidating controls, so each flag assignment comes before its
' InvalidateControl calls. CheckIsAllowExecuteAddInActions is the shared recheck after opening and
' saving, and HideAll is the fallback when a check fails.
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.DocumentModel.Interfaces
Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Public Class ExcelUIHelper
    Inherits OfficeUIHelper
    Sub New()
        MyBase.New()
        ' Tells the base class that this helper serves Excel.
        Me._officeApplicationType = BrimeDor.Office.Common.OfficeApplicationType.Excel
    End Sub
    Private _excelDocumentHelper As ExcelDocumentHelper
    ''' <summary>
    ''' Never assigned; only its type is used, to turn integer field numbers into DataFields names.
    ''' </summary>
    Private _dataEnumType As ExcelDocumentHelper.DataFields

    Public Overrides Function GetActiveItem() As Object
        Try
            ' The cached workbook is kept while the probe through its Application's ActiveWindow
            ' succeeds, so it is not replaced just because another workbook became active.
            If _activeItem Is Nothing Then
                _activeItem = Globals.CalvetroAddIn.Application.ActiveWorkbook()
            Else
                Dim windowno As Integer = CType(_activeItem, Microsoft.Office.Interop.Excel.Workbook).Application.ActiveWindow.WindowNumber
            End If
        Catch ex As COMException When ex.ErrorCode = -2146827864
            _activeItem = Globals.CalvetroAddIn.Application.ActiveWorkbook()
        Catch ex As Exception
            _activeItem = Nothing
        End Try
        Return _activeItem
    End Function

    ''' <summary>
    ''' This and the next three getters return Nothing on any exception, so callers must handle
    ''' Nothing rather than an error.
    ''' </summary>
    Public Overrides Function GetActiveApplication() As Object
        Try
            Return Globals.CalvetroAddIn.Application
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Overrides Function GetOfficeWrapper() As OfficeWrapper
        Try
            Return Globals.CalvetroAddIn.ExcelWrapper
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Overrides Function GetCalvetroTaskPaneManager() As CalvetroTaskPaneManager
        Try
            Return Globals.CalvetroAddIn.CalvetroTaskPaneManager
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Overrides Function GetRibbon() As Microsoft.Office.Tools.Ribbon.RibbonBase
        Try
            Return Globals.Ribbons.CalvetroRibbon
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Overrides Function HasActiveDocument() As Boolean
        ' With no workbook open an error built from the Document and Required terms is shown and
        ' False is returned.
        If Globals.CalvetroAddIn.Application.Workbooks.Count = 0 Then
            ShowMessage(OfficeCore.Term.String(CInt("07226"), "Document") + ": " + OfficeCore.Term.String(CInt("22140"), "Required"), MessageType.Error, False)
            Return False
        End If
        Return True
    End Function

    Private Declare Function GetForegroundWindow Lib "user32.dll" () As Integer

    Public Overrides Function GetMainWindow() As IntPtr
        ' Returns whichever window is in the foreground when called, which need not be Excel's.
        Return CType(GetForegroundWindow(), IntPtr)
    End Function

    Public Overrides ReadOnly Property Data() As Generic.Dictionary(Of String, Object)
        Get
            ' The whole dictionary ExcelWrapper keeps for the active workbook.
            Return CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem)
        End Get
    End Property

    Public Overrides ReadOnly Property OfficeDocumentHelper() As IOfficeDocumentHelper
        Get
            ' Created on first use and then reused for the life of this helper.
            If _excelDocumentHelper Is Nothing Then
                _excelDocumentHelper = New ExcelDocumentHelper()
            End If

            Return _excelDocumentHelper
        End Get
    End Property

    Public Overrides Property Data(ByVal field As Integer) As Object
        Get
            ' Each access re-runs GetActiveItem. An undefined field number gives GetName a Nothing
            ' result and a missing key throws; both errors are swallowed, so Nothing is returned.
            If CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem) IsNot Nothing Then
                Try
                    Dim fieldValue = CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem)(System.Enum.GetName(_dataEnumType.GetType, field))
                    Return fieldValue

                Catch ex As Exception
                End Try
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Object)
            ' Adds the key when absent and overwrites it otherwise; nothing is stored when the
            ' active workbook has no dictionary, and errors are swallowed.
            If CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem) IsNot Nothing Then
                Try
                    Dim fieldEnumStr As String = System.Enum.GetName(_dataEnumType.GetType, field)
                    If Not CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem).ContainsKey(fieldEnumStr) Then
                        CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem).Add(fieldEnumStr, Value)
                    Else
                        CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem)(fieldEnumStr) = Value
                    End If
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property

    Public Overrides Property Data(ByVal field As String) As Object
        Get
            ' Same lookup as the integer form with the key given directly; a missing key yields
            ' Nothing.
            If CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem) IsNot Nothing Then
                Try
                    Return CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem)(field)
                Catch ex As Exception
                End Try
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Object)
            ' Same add-or-overwrite rule as the integer setter.
            If CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem) IsNot Nothing Then
                Try
                    If Not CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem).ContainsKey(field) Then
                        CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem).Add(field, Value)
                    Else
                        CType(Globals.CalvetroAddIn.ExcelWrapper, OfficeWrapper).Data(GetActiveItem)(field) = Value
                    End If
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property
    Protected Overrides Sub SetRibbonControlsEnabledProperties(ByVal enable As Boolean)
        ' The enable argument is not read; the refresh is left to SynergyRibbon.InvalidateControl
        ' with no control id.
        SynergyRibbon.InvalidateControl(Nothing)
    End Sub
    Protected Overrides Sub SetRibbonControlsVisibleProperties(ByVal visible As Boolean)
        MyBase.SetRibbonControlsVisibleProperties(Globals.Ribbons.CalvetroRibbon, visible, "Excel", Nothing)
    End Sub
    Protected Overrides Sub SetRibbonViewButtonEnabledProperty(ByVal enable As Boolean)
        ' Both view toggle buttons are invalidated whatever enable is.
        SynergyRibbon.InvalidateControl("ExcelGALNENIXViewRibbonToggleButton")
        SynergyRibbon.InvalidateControl("ExcelHomeViewRibbonToggleButton")
    End Sub
    Protected Overrides Function BeforeOpenDocument() As Boolean
        Return MyBase.BeforeOpenDocument()
    End Function
    Protected Overrides Function BeforeOpenLogin() As Boolean
        Return MyBase.BeforeOpenLogin()
    End Function
    Protected Overrides Function AfterOpenLogin(ByVal loginOk As Boolean) As Boolean
        Return MyBase.AfterOpenLogin(loginOk)
    End Function
    Protected Overrides Function BeforeOpenLicenseCheck() As Boolean
        Return MyBase.BeforeOpenLicenseCheck()
    End Function
    Protected Overrides Function AfterOpenLicenseCheck(ByVal licenseCheckOk As Boolean) As Boolean
        ' On failure the message is shown, ribbon controls are disabled and hidden, and False goes
        ' back to the caller.
        If licenseCheckOk Then
            Return True
        Else
            MessageBox.Show(OfficeCore.Term.String(35916, "You are not able to make use of this functionality, because of the license type linked to your resource card."), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            SetRibbonControlsEnabledProperties(False)
            SetRibbonControlsVisibleProperties(False)
            Return False
        End If
    End Function
    Protected Overrides Function BeforeOpenPrepareDocumentData() As Boolean
        Return MyBase.BeforeOpenPrepareDocumentData
    End Function
    Protected Overrides Function AfterOpenPrepareDocumentData(ByVal prepareDocumentDataOk As Boolean) As Boolean
        Return MyBase.AfterOpenPrepareDocumentData(prepareDocumentDataOk)
    End Function
    Protected Overrides Function BeforeOpenShowOpenDocumentForm() As Boolean
        Return MyBase.BeforeOpenShowOpenDocumentForm
    End Function
    Protected Overrides Function AfterOpenShowOpenDocumentForm(ByVal showOpenDocumentFormOk As Boolean) As Boolean
        Return MyBase.AfterOpenShowOpenDocumentForm(showOpenDocumentFormOk)
    End Function
    Protected Overrides Function BeforeOpen() As Boolean
        Return MyBase.BeforeOpen()
    End Function
    Protected Overrides Function AfterOpen(ByVal openOk As Boolean) As Boolean
        If openOk Then
            ' After a successful open the ribbon is refreshed and the view buttons follow
            ' IsSaveToServer for this helper.
            SetRibbonControlsEnabledProperties(True)
            SetRibbonViewButtonEnabledProperty(OfficeDocumentHelper.IsSaveToServer(Me))
            Return True
        Else
            Return False
        End If
    End Function
    Protected Overrides Function AfterOpenDocument(ByVal openDocumentOk As Boolean) As Boolean
        ' Ribbon state is rechecked before the base hook decides the result.
        CheckIsAllowExecuteAddInActions()
        Return MyBase.AfterOpenDocument(openDocumentOk)
    End Function
    Protected Overrides Function BeforeSaveDocument(Optional ByVal method As SaveMethod = SaveMethod.QuickSave) As Boolean

        Return MyBase.BeforeSaveDocument(method)
    End Function
    Protected Overrides Function AfterSaveDocument(ByVal saveDocumentOk As Boolean, Optional ByVal method As SaveMethod = SaveMethod.QuickSave) As Boolean
        ' Returns True whatever saveDocumentOk is and does not call the base hook; view buttons
        ' are refreshed only after a successful save.
        If saveDocumentOk Then
            SetRibbonViewButtonEnabledProperty(OfficeDocumentHelper.IsSaveToServer(Me))
        End If
        CheckIsAllowExecuteAddInActions()
        Return True
    End Function
    Protected Overrides Sub AfterViewDocument()
        ' viewDocument is cleared before the view buttons are invalidated, so their refresh sees
        ' it cleared.
        SynergyRibbon.viewDocument = False
        SetRibbonViewButtonEnabledProperty(OfficeDocumentHelper.IsSaveToServer(Me))
    End Sub

    Public Shared Function GetTypeName() As String
        ' Must match this class's namespace and name, since ExcelOpenGALNENIX.OpenDocument
        ' resolves it with Type.GetType.
        Return "BrimeDor.Office.Excel.ExcelUIHelper"

    End Function

    Public Overrides Sub CheckIsAllowExecuteAddInActions(Optional ByVal ActiveWorkbookClosed As Boolean = False)
        Try
            ' The closed flag is stored before any invalidation so refreshed controls see it.
            SynergyRibbon.activeWorkbookClosed = ActiveWorkbookClosed
            ' No open workbook, or one just closed, skips the rights check.
            If Globals.CalvetroAddIn.Application.Workbooks.Count = 0 OrElse ActiveWorkbookClosed Then
                SynergyRibbon.InvalidateControl(Nothing)
            Else
                ' Users with a FullName are checked for the import-wizard right and others get
                ' True; ShowHideToolsGroup does not read its argument, so either way only
                ' ToolsGroup is invalidated.
                If OfficeCore.Resource.FullName IsNot Nothing Then
                    ShowHideToolsGroup(OfficeCore.Resource.CheckFunction(Common.FunctionRight.AllowAccImportWizard))
                Else
                    ShowHideToolsGroup(True)
                End If
                SynergyRibbon.InvalidateControl(Nothing)
            End If
            ' Enterprise licence users get ToolsGroup invalidated once more before the final
            ' refresh.
            If OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.Enterprise Then
                SynergyRibbon.InvalidateControl("ToolsGroup")
            End If
            SynergyRibbon.InvalidateControl(Nothing)
        Catch ex As Exception
            ' Any failure in the checks falls back to hiding the add-in's groups.
            HideAll()
        End Try
    End Sub

    Protected Sub HideAll()
        ' hideAll is set before the four controls are invalidated, so they are refreshed with the
        ' flag already on.
        SynergyRibbon.hideAll = True
        SynergyRibbon.InvalidateControl("CalvetroSynergyEnterpriseGroup")
        SynergyRibbon.InvalidateControl("ToolsGroup")
        SynergyRibbon.InvalidateControl("ExcelPreferencesRibbonButton")
        SynergyRibbon.InvalidateControl("GALNENIXSaveAndViewGroup")
    End Sub
    Protected Overrides Sub LicenseCheckFailed()
        ' A failed licence check hides the same controls as a failed
        ' CheckIsAllowExecuteAddInActions.
        HideAll()
    End Sub
    Protected Sub ShowHideToolsGroup(ByVal Enabled As Boolean)
        SynergyRibbon.InvalidateControl("ToolsGroup")
    End Sub
    Public Overrides Sub RefreshRibbonControlLabelAndImage(Optional ByVal IsVisible As Boolean = False)
        ' ribbonLoad is True only while the invalidation call runs; IsVisible is not read.
        SynergyRibbon.ribbonLoad = True
        SynergyRibbon.InvalidateControl(Nothing)
        SynergyRibbon.ribbonLoad = False
    End Sub
End Class
