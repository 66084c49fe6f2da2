' Adapts the shared Office UI helper to PowerPoint. Getters return the add-in's globals and turn
' any exception into Nothing. The Data members read and write the dictionary that
' PowerPointWrapper keeps for the presentation GetActiveItem returns, keyed by field name. The
' open and save hooks mostly defer to the base class: a failed license check hides the ribbon, and
' a successful open or save re-evaluates the view buttons. Ribbon state is refreshed through
' SynergyRibbon.InvalidateControl, and a one-second timer started after the active presentation
' closes polls the quick-save state until it changes.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.PowerPoint
Imports System.Threading
Imports System.Timers
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports BrimeDor.Office.OfficeModel.DocumentModel


Public Class PowerPointUIHelper
    Inherits BrimeDor.Office.OfficeUIHelper

    ''' <summary>
    ''' Created on first use by OfficeDocumentHelper and reused for the lifetime of this helper.
    ''' </summary>
    Private _powerpointDocumentHelper As PowerPointDocumentHelper = Nothing
    ''' <summary>
    ''' Never assigned; only its type is used, to turn an integer field into a DataFields member
    ''' name.
    ''' </summary>
    Private _dataEnumType As PowerPointDocumentHelper.DataFields


    ''' <summary>
    ''' WithEvents lets the Handles clause wire up _timer_Elapsed; the timer is created by the first
    ''' StartTimer call.
    ''' </summary>
    Private WithEvents _timer As System.Timers.Timer = Nothing
    Private _viewButtonEnabledStateOnStartTimer As Boolean = False

    Public Sub New()
        MyBase.New()
        ' Tells the shared base logic that this helper serves PowerPoint.
        _officeApplicationType = Common.OfficeApplicationType.PowerPoint
    End Sub

    ''' <summary>
    ''' Caches ActivePresentation on the first call. Later calls only touch the cached
    ''' presentation's window: the empty If exists just so that expression is evaluated. If it
    ''' throws the COMException with this code, the active presentation is read again; any other
    ''' exception clears the cache and returns Nothing.
    ''' </summary>
    Public Overrides Function GetActiveItem() As Object
        Try
            If _activeItem Is Nothing Then
                _activeItem = Globals.CalvetroAddIn.Application.ActivePresentation
            Else
                If Not CType(_activeItem, Presentation).Application.ActiveWindow.Active Then
                End If
            End If
        Catch comEx As COMException When comEx.ErrorCode = -2146822463
            _activeItem = Globals.CalvetroAddIn.Application.ActivePresentation
        Catch ex As Exception
            _activeItem = Nothing
        End Try
        Return _activeItem
    End Function

    Public Overrides Function GetActiveApplication() As Object
        Try
            Return Globals.CalvetroAddIn.Application
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Overrides Function GetOfficeWrapper() As OfficeWrapper
        Try
            Return Globals.CalvetroAddIn.PowerPointWrapper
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
        ' Shows a "Document: Required" message and returns False when no presentation is open.
        If (Globals.CalvetroAddIn.Application.Presentations.Count = 0) Then
            ShowMessage(OfficeCore.Term.String("07226", "Document") & ": " & OfficeCore.Term.String("22140", "Required"), MessageType.Information, False)
            Return False
        End If
        Return True
    End Function

    Public Overrides Function GetMainWindow() As IntPtr
        ' Returns whatever window is in front, which need not be PowerPoint's. The Integer from
        ' GetForegroundWindow is widened to IntPtr.
        Dim hwnd As IntPtr = GetForegroundWindow()
        Return hwnd
    End Function


    Private Declare Function GetForegroundWindow Lib "user32.dll" () As Integer


    Public Overrides ReadOnly Property Data() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' GetActiveItem is re-evaluated on each access, so the dictionary follows the current
            ' presentation.
            Return CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem())
        End Get
    End Property


    Public Overrides ReadOnly Property OfficeDocumentHelper() As OfficeModel.DocumentModel.Interfaces.IOfficeDocumentHelper
        Get
            If _powerpointDocumentHelper Is Nothing Then _powerpointDocumentHelper = New PowerPointDocumentHelper
            Return _powerpointDocumentHelper
        End Get
    End Property

    ''' <summary>
    ''' Converts the integer to its DataFields name, for example the value of a member X becomes key
    ''' "X". An undefined value gives a Nothing key, and a missing key throws; both exceptions are
    ''' swallowed, so the getter returns Nothing.
    ''' </summary>
    Public Overrides Property Data(ByVal field As Integer) As Object
        Get
            If CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem()) IsNot Nothing Then
                Try
                    Dim name As String = [Enum].GetName(_dataEnumType.GetType, field)
                    Return CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem())(name)
                Catch ex As Exception
                End Try
            End If
            Return Nothing
        End Get
        Set(ByVal value As Object)
            ' Adds the key or overwrites its value. If there is no dictionary, or any step throws,
            ' the assignment does nothing and reports no error.
            If CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem()) IsNot Nothing Then
                Try
                    Dim name As String = [Enum].GetName(_dataEnumType.GetType, field)
                    If Not CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem()).ContainsKey(name) Then
                        CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem()).Add(name, value)
                    Else
                        CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem())(name) = value
                    End If
                Catch ex As Exception
                End Try
            End If

        End Set
    End Property

    ''' <summary>
    ''' Same behavior as the integer overload, but the caller supplies the key directly.
    ''' </summary>
    Public Overrides Property Data(ByVal field As String) As Object
        Get
            If CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem()) IsNot Nothing Then
                Try
                    Return CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem())(field)
                Catch ex As Exception
                End Try
            End If
            Return Nothing
        End Get
        Set(ByVal value As Object)
            If CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem()) IsNot Nothing Then
                Try
                    If Not CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem()).ContainsKey(field) Then
                        CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem()).Add(field, value)
                    Else
                        CType(Globals.CalvetroAddIn.PowerPointWrapper, OfficeWrapper).Data(GetActiveItem())(field) = value
                    End If
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property


    Protected Overrides Sub SetRibbonControlsEnabledProperties(ByVal enable As Boolean)
        ' The enable argument is not used; this only calls InvalidateControl(Nothing), as
        ' CheckIsAllowExecuteAddInActions and RefreshRibbonControlLabelAndImage also do.
        SynergyRibbon.InvalidateControl(Nothing)
    End Sub


    Protected Overrides Sub SetRibbonControlsVisibleProperties(ByVal visible As Boolean)
        MyBase.SetRibbonControlsVisibleProperties(Globals.Ribbons.CalvetroRibbon, visible, "PowerPoint", Nothing)
    End Sub

    Protected Overrides Sub SetRibbonViewButtonEnabledProperty(ByVal enable As Boolean)
        ' The enable argument is ignored; both view toggle buttons are invalidated so their state
        ' is read again.
        SynergyRibbon.InvalidateControl("PowerPointGALNENIXViewRibbonToggleButton")
        SynergyRibbon.InvalidateControl("PowerPointHomeViewRibbonToggleButton")
    End Sub


    ''' <summary>
    ''' This hook and the other pure pass-throughs below only defer to the base class.
    ''' </summary>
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

    ''' <summary>
    ''' A failed license check shows a message, disables and then hides the ribbon controls, and
    ''' returns False to stop the open.
    ''' </summary>
    Protected Overrides Function AfterOpenLicenseCheck(ByVal licenseCheckOk As Boolean) As Boolean
        If licenseCheckOk Then Return True
        MessageBox.Show(OfficeCore.Term.String(35916, "You are not able to make use of this functionality, because of the license type linked to your resource card."), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        SetRibbonControlsEnabledProperties(False)
        SetRibbonControlsVisibleProperties(False)
        Return False
    End Function

    Protected Overrides Function BeforeOpenPrepareDocumentData() As Boolean
        Return MyBase.BeforeOpenPrepareDocumentData()
    End Function

    Protected Overrides Function AfterOpenPrepareDocumentData(ByVal prepareDocumentDataOk As Boolean) As Boolean
        Return MyBase.AfterOpenPrepareDocumentData(prepareDocumentDataOk)
    End Function

    Protected Overrides Function BeforeOpenShowOpenDocumentForm() As Boolean
        Return MyBase.BeforeOpenShowOpenDocumentForm()
    End Function

    Protected Overrides Function AfterOpenShowOpenDocumentForm(ByVal showOpenDocumentFormOk As Boolean) As Boolean
        Return MyBase.AfterOpenShowOpenDocumentForm(showOpenDocumentFormOk)
    End Function

    Protected Overrides Function BeforeOpen() As Boolean
        Return MyBase.BeforeOpen()
    End Function

    ''' <summary>
    ''' On success the ribbon is refreshed, and the view buttons are re-evaluated from
    ''' IsSaveToServer.
    ''' </summary>
    Protected Overrides Function AfterOpen(ByVal openOk As Boolean) As Boolean
        If openOk Then
            SetRibbonControlsEnabledProperties(True)
            'show viewonline button if document is save to server.
            SetRibbonViewButtonEnabledProperty(OfficeDocumentHelper.IsSaveToServer(Me))
            Return True
        Else
            Return False
        End If
    End Function

    Protected Overrides Function AfterOpenDocument(ByVal openDocumentOk As Boolean) As Boolean
        ' Refreshes the add-in action state before the base class decides the result.
        CheckIsAllowExecuteAddInActions(False)
        Return MyBase.AfterOpenDocument(openDocumentOk)
    End Function

    Protected Overrides Function BeforeSaveDocument(Optional ByVal method As Common.SaveMethod = Common.SaveMethod.QuickSave) As Boolean
        Return MyBase.BeforeSaveDocument(method)
    End Function

    ''' <summary>
    ''' Always returns True whatever saveDocumentOk is; the view buttons are re-checked only after a
    ''' successful save.
    ''' </summary>
    Protected Overrides Function AfterSaveDocument(ByVal saveDocumentOk As Boolean, Optional ByVal method As Common.SaveMethod = Common.SaveMethod.QuickSave) As Boolean
        If saveDocumentOk Then
            'show view online button if document is save on server.
            SetRibbonViewButtonEnabledProperty(OfficeDocumentHelper.IsSaveToServer(Me))
        End If
        CheckIsAllowExecuteAddInActions(False)
        Return True
    End Function

    Protected Overrides Sub AfterViewDocument()
        ' The viewDocument flag is cleared before the view buttons are invalidated.
        SynergyRibbon.viewDocument = False
        SetRibbonViewButtonEnabledProperty(OfficeDocumentHelper.IsSaveToServer(Me))
    End Sub

    Public Shared Function GetTypeName() As String
        ' A literal string, so it must be edited by hand if the class's namespace or name changes.
        Return "BrimeDor.Office.PowerPoint.PowerPointUIHelper"
    End Function


    ''' <summary>
    ''' Creates the timer once with a 1000 ms interval. Users with the GALNENIXOpen license type
    ''' never start it, and a timer that is already running is not restarted.
    ''' </summary>
    Friend Sub StartTimer()
        If (_timer Is Nothing) Then
            _timer = New System.Timers.Timer(1000)
        End If
        If OfficeCore.Resource.UserLicenseType <> Personalization.UserLicenseType.GALNENIXOpen Then
            SynergyRibbon.InvalidateControl("PowerPointGALNENIXViewRibbonToggleButton")

            SynergyRibbon.viewButtonEnabledStateOnStartTimer = SynergyRibbon.homeViewEnabled
            SynergyRibbon.viewButtonEnabledStateOnStartTimer = SynergyRibbon.galnenixViewEnabled
            If (Not _timer.Enabled) Then
                _timer.Start()
            End If

        End If

    End Sub

    Friend Sub StopTimer()
        ' A Static local in an instance method keeps its value per instance. It guards against
        ' nested StopTimer calls, and its license check mirrors StartTimer's.
        Static disposing As Boolean
        If ((_timer IsNot Nothing) AndAlso (disposing = False)) Then
            disposing = True
            If OfficeCore.Resource.UserLicenseType <> Personalization.UserLicenseType.GALNENIXOpen Then
                If _timer.Enabled Then
                    _timer.Stop()
                End If
            End If
            disposing = False
        End If

    End Sub

    ''' <summary>
    ''' Reads homeQuickSaveEnabled between two invalidations of the quick-save button. If the value
    ''' changed, it stops polling and refreshes both view buttons. timerElapsed is True only while
    ''' this runs, and exceptions are swallowed, so the timer keeps firing.
    ''' </summary>
    Private Sub _timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _timer.Elapsed
        Try
            SynergyRibbon.timerElapsed = True
            'Updating status at ribbon level instead of update of individual status
            SynergyRibbon.InvalidateControl("PowerPointHomeQuickSaveRibbonSplitButton")
            Dim testSNYactive As Boolean = SynergyRibbon.homeQuickSaveEnabled
            SynergyRibbon.InvalidateControl("PowerPointHomeQuickSaveRibbonSplitButton")
            If SynergyRibbon.homeQuickSaveEnabled <> testSNYactive Then
                StopTimer()
                SynergyRibbon.InvalidateControl("PowerPointGALNENIXViewRibbonToggleButton")
                SynergyRibbon.InvalidateControl("PowerPointHomeViewRibbonToggleButton")
            End If

        Catch ex As Exception
            SynergyRibbon.timerElapsed = False
        Finally
            SynergyRibbon.timerElapsed = False
        End Try
    End Sub

    Public Overrides Sub CheckIsAllowExecuteAddInActions(Optional ByVal ActivePresentationClosed As Boolean = False)
        ' The flag is stored first so the ribbon can read it during the invalidation below.
        SynergyRibbon.activePresentationClosed = ActivePresentationClosed
        'need to proper change no any document is open
        If ((Globals.CalvetroAddIn.Application.Presentations.Count = 0) OrElse (ActivePresentationClosed = True)) Then
            ' Only a closed active presentation starts the timer; both branches then invalidate
            ' the whole ribbon.
            If ActivePresentationClosed = True Then
                StartTimer()
            End If
            SynergyRibbon.InvalidateControl(Nothing)
        Else

            SynergyRibbon.InvalidateControl(Nothing)

        End If
    End Sub

    Public Overrides Sub RefreshRibbonControlLabelAndImage(Optional ByVal IsVisible As Boolean = False)
        ' ribbonLoad is True only during the invalidation call.
        SynergyRibbon.ribbonLoad = True
        SynergyRibbon.InvalidateControl(Nothing)
        SynergyRibbon.ribbonLoad = False
    End Sub


End Class
