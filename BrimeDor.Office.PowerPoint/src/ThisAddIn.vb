' Hosts the add-in inside PowerPoint. The base class calls Initialize, which fetches the
' Application, registers the instance in Globals and builds the task pane collection. It then
' calls FinishInitialization, which leads to Startup, where settings are loaded once and the
' configuration wizard is launched. PowerPoint presentation and window events mostly stop the UI
' helper's timer, and some re-check whether add-in actions are allowed. Globals holds write-once
' shared references, so the constructor must set Globals.Factory before InitializeControls and
' Ribbons read it. Helpers such as the task pane manager, the wrapper and the UI helper are
' created lazily on first read.
Imports Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon
Imports System
Imports Microsoft.Office.Core
Imports BrimeDor.Office
Imports BrimeDor.Office.Model
Imports BrimeDor.Office.PowerPoint.Ribbon
Imports System.Threading
Imports BrimeDor.Office.OfficeModel.GenericModel
Imports System.Timers
Imports BrimeDor.Office.Personalization
Imports System.Runtime.InteropServices
Imports System.ComponentModel
<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 Global.System.Security.Permissions.PermissionSetAttribute(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public NotInheritable Class CalvetroAddIn
    Inherits Global.Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Created in InitializeControls, bracketed by BeginInit/EndInit during data binding, and
    ''' disposed in OnShutdown.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Global.Microsoft.Office.Tools.CustomTaskPaneCollection

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Friend WithEvents Application As Global.Microsoft.Office.Interop.PowerPoint.Application

    ''' <summary>
    ''' Set once, by loginTimer_Elapsed, when the Application is first visible, and never reset, so
    ''' that handler stops the timer only once.
    ''' </summary>
    Dim isLoadOnce As Boolean
    ''' <summary>
    ''' A System.Timers.Timer with no synchronizing object raises Elapsed on a thread-pool thread,
    ''' not on PowerPoint's UI thread.
    ''' </summary>
    Private WithEvents loginTimer As New Timers.Timer
    ''' <summary>
    ''' Guards the settings load in Startup so it runs at most once per instance; it is public, so
    ''' other code can also set it and skip that load.
    ''' </summary>
    Public isSettingsLoaded As Boolean

    Private _calvetroTaskPaneManager As CalvetroTaskPaneManager

    Private _powerpointUIHelper As PowerPointUIHelper
    ''' <summary>
    ''' Created on the first automation request and handed out on every request after that.
    ''' </summary>
    Private addinPPUtilities As PowerPointOpenGALNENIX

    <DebuggerNonUserCode(), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Factory, ByVal serviceProvider As Global.System.IServiceProvider)
        ' Globals.Factory can be set only once, so constructing a second instance throws
        ' NotSupportedException here.
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        Globals.Factory = factory
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     DebuggerNonUserCode()> _
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' The Application and the Globals registration must come first, because the lazy
        ' properties below read Globals.CalvetroAddIn.Application. Setting Globals.CalvetroAddIn a
        ' second time throws.
        Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.PowerPoint.Application)(GetType(Global.Microsoft.Office.Interop.PowerPoint.Application), "Application")
        Globals.CalvetroAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        ' InitializeControls depends on Globals.Factory, which the constructor has already set.
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     DebuggerNonUserCode(), EditorBrowsable(EditorBrowsableState.Never)> _
    Protected Overrides Sub FinishInitialization()
        ' OnStartup raises the Startup event, so ThisAddIn_Startup runs from here.
        Me.OnStartup()
    End Sub

    <DebuggerNonUserCode(), EditorBrowsable(EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Protected Overrides Sub InitializeDataBindings()
        ' BindToData is empty, so the work here is the BeginInit/EndInit pair on the add-in and
        ' its task pane collection.
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     DebuggerNonUserCode()> _
    Private Sub InitializeCachedData()
        ' With no DataHost there is nothing to restore, and cached members are filled only after
        ' the host reports that its cache is initialized.
        If (Me.DataHost Is Nothing) Then
            Return
        End If
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     DebuggerNonUserCode()> _
    Private Sub InitializeData()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     EditorBrowsable(EditorBrowsableState.Never), DebuggerNonUserCode()> _
    Private Sub BindToData()
    End Sub

    <EditorBrowsable(EditorBrowsableState.Advanced), DebuggerNonUserCode()> _
    Private Sub StartCaching(ByVal MemberName As String)
        ' StopCaching, IsCached and NeedsFill forward to DataHost in the same way, with Me as
        ' owner. Unlike InitializeCachedData, none of them checks whether DataHost is Nothing.
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <DebuggerNonUserCode(), EditorBrowsable(EditorBrowsableState.Advanced)> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <EditorBrowsable(EditorBrowsableState.Advanced), DebuggerNonUserCode()> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     EditorBrowsable(EditorBrowsableState.Never)> _
    Private Sub BeginInitialization()
        Me.BeginInit()
        ' EndInitialization closes these in reverse order: panes first, then the add-in.
        Me.CustomTaskPanes.BeginInit()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     DebuggerNonUserCode(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Sub EndInitialization()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <DebuggerNonUserCode(), EditorBrowsable(EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Private Sub InitializeControls()
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
    End Sub

    <DebuggerNonUserCode(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     EditorBrowsable(EditorBrowsableState.Never)> _
    Private Sub InitializeComponents()
    End Sub

    <DebuggerNonUserCode(), EditorBrowsable(EditorBrowsableState.Advanced)> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <DebuggerNonUserCode(), EditorBrowsable(EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Protected Overrides Sub OnShutdown()
        ' The panes are disposed before the base shutdown runs.
        CType(Me.CustomTaskPanes, Global.System.IDisposable).Dispose()
        MyBase.OnShutdown()
    End Sub

    Friend ReadOnly Property CalvetroTaskPaneManager() As CalvetroTaskPaneManager
        Get
            If _calvetroTaskPaneManager Is Nothing Then
                ' Built from the default website setting, the shared wrapper and the task pane
                ' collection. Reading this before InitializeControls has run would pass Nothing as
                ' the pane collection.
                _calvetroTaskPaneManager = New CalvetroTaskPaneManager(OfficeCore.Setting.DefaultWebSite(False), Globals.CalvetroAddIn.PowerPointWrapper, Globals.CalvetroAddIn.CustomTaskPanes, Nothing)
                ' The manager starts hidden; showing it is left to callers.
                _calvetroTaskPaneManager.Visible = False
            End If
            Return _calvetroTaskPaneManager
        End Get
    End Property
    Private _powerPointWrapper As PowerPointWrapper
    Friend ReadOnly Property PowerPointWrapper() As PowerPointWrapper
        Get
            If _powerPointWrapper Is Nothing Then
                ' Wraps whatever Application holds at first read, and the wrapper is then kept
                ' even after Shutdown sets Application to Nothing.
                _powerPointWrapper = New PowerPointWrapper(Globals.CalvetroAddIn.Application)
            End If
            Return _powerPointWrapper
        End Get
    End Property

    Private ReadOnly Property UIHelper() As PowerPointUIHelper
        Get
            If _powerpointUIHelper Is Nothing Then
                ' Created on first use, which can happen as late as Shutdown, whose StopTimer call
                ' would then build a fresh helper.
                _powerpointUIHelper = New PowerPointUIHelper
            End If
            Return _powerpointUIHelper
        End Get
    End Property

    ''' <summary>
    ''' Raised at the end of RunThread.
    ''' </summary>
    Private Event ThreadComplete()

    Protected Overrides Function CreateRibbonExtensibilityObject() As IRibbonExtensibility
        ' Office asks for this once to get the ribbon callbacks; it returns a new SynergyRibbon.
        Return New SynergyRibbon()
    End Function

    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        ' The timer polls every 500 ms until loginTimer_Elapsed sees the window visible.
        loginTimer.Interval = 500
        loginTimer.Start()


        ' An application context is created only when none is current, so an existing one is kept.
        If Client.ApplicationContext.Current Is Nothing Then Client.ApplicationRuntime.CreateCurrentContext(Of Client.OfficeApplicationContext)()
        If Not isSettingsLoaded Then
            ' Roaming and local data are updated before the settings are read from file.
            OfficeCore.UpdateRoamingLocal()
            OfficeCore.Setting.Load(GetUserSettingsFrom.File, True)
            isSettingsLoaded = True
        End If
        ' Runs on every startup, whether or not the settings were just loaded.
        OfficeCore.LaunchConfigWizard(True)
    End Sub

    Private Sub ThisAddIn_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
        ' Both timers are stopped before the COM reference is released, so neither can touch the
        ' Application afterwards.
        UIHelper.StopTimer()
        loginTimer.Stop()
        loginTimer.Dispose()

        Try
            ' A failure to release is swallowed, and Finally clears the reference either way.
            Marshal.ReleaseComObject(Globals.CalvetroAddIn.Application)
        Catch ex As Exception
        Finally
            Globals.CalvetroAddIn.Application = Nothing
        End Try
    End Sub


    Private Sub Application_NewPresentation(ByVal Pres As Microsoft.Office.Interop.PowerPoint.Presentation) Handles Application.NewPresentation
        ' Each of the presentation events here stops the UI helper's timer and does nothing else.
        UIHelper.StopTimer()

    End Sub

    Private Sub Application_PresentationClose(ByVal Pres As Microsoft.Office.Interop.PowerPoint.Presentation) Handles Application.PresentationClose
        ' When the closing presentation is still found in Presentations, IsPrintPresentation
        ' returns False and the check runs with True. When it is missing, the check is skipped.
        If Not IsPrintPresentation(Pres) Then
            Try
                ' Exceptions are swallowed so that an error never propagates out of PowerPoint's
                ' event.
                UIHelper.CheckIsAllowExecuteAddInActions(True)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Function IsPrintPresentation(ByVal Pres As Microsoft.Office.Interop.PowerPoint.Presentation) As Boolean
        Dim PresExisting As Microsoft.Office.Interop.PowerPoint.Presentation
        ' Is compares object references, so a match needs the same runtime wrapper object. An
        ' empty collection gives True.
        For Each PresExisting In Globals.CalvetroAddIn.Application.Presentations
            If PresExisting Is Pres Then
                Return False
            End If
        Next PresExisting
        Return True
    End Function
    Private Sub Application_PresentationOpen(ByVal Pres As Microsoft.Office.Interop.PowerPoint.Presentation) Handles Application.PresentationOpen
        UIHelper.StopTimer()

    End Sub

    Private Sub Application_PresentationSave(ByVal Pres As Microsoft.Office.Interop.PowerPoint.Presentation) Handles Application.PresentationSave
        UIHelper.StopTimer()

    End Sub

    ''' <summary>
    ''' Stops the timer and then checks whether add-in actions are allowed, passing False where the
    ''' close path passes True. Errors are swallowed in the same way.
    ''' </summary>
    Private Sub Application_WindowActivate(ByVal Pres As Microsoft.Office.Interop.PowerPoint.Presentation, ByVal Wn As Microsoft.Office.Interop.PowerPoint.DocumentWindow) Handles Application.WindowActivate
        UIHelper.StopTimer()

        Try
            UIHelper.CheckIsAllowExecuteAddInActions(False)
        Catch ex As Exception
        End Try
    End Sub


#Region "COM AddIn Automation Service"

    ''' <summary>
    ''' Built on the first request and then reused, so every automation client gets the same
    ''' PowerPointOpenGALNENIX.
    ''' </summary>
    Protected Overrides Function RequestComAddInAutomationService() As Object
        ' Lazily creates one instance, so every automation client shares the same object and
        ' state.
        If addinPPUtilities Is Nothing Then
            addinPPUtilities = New PowerPointOpenGALNENIX()
        End If
        Return addinPPUtilities
    End Function

    Private Sub loginTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles loginTimer.Elapsed
        ' The timer thread reads Application.Visible on each tick. Only the first visible tick
        ' sets isLoadOnce and stops the timer; earlier ticks do nothing.
        If Not isLoadOnce AndAlso Application.Visible Then
            isLoadOnce = True
            loginTimer.Stop()
        End If

    End Sub

    Private Sub AfterDoLogin()
        ' Reaches the ribbon through Globals.Ribbons, which needs Globals.Factory to be set.
        Globals.Ribbons.CalvetroRibbon.LoginRibbonButton.Enabled = True
    End Sub
#End Region

#Region "Live thread"
    Private Sub RunThread()
        ' Asks the controller whether the user is logged in for the PowerPoint UI helper type,
        ' then signals completion through ThreadComplete.
        GenericController.Current().IsUserLogin(GetType(PowerPointUIHelper), True)
        RaiseEvent ThreadComplete()
    End Sub
#End Region

End Class

''' <summary>
''' Shared holders for the add-in instance, the factory and the ribbon collection; the private
''' constructor prevents instances.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
 DebuggerNonUserCode()> _
Friend NotInheritable Class Globals
    Private Sub New()
    End Sub

    Shared _CalvetroAddIn As CalvetroAddIn

    Friend Shared Property CalvetroAddIn() As CalvetroAddIn
        Get
            Return _CalvetroAddIn
        End Get
        Set(ByVal value As CalvetroAddIn)
            'user can not set value more than one
            If _CalvetroAddIn Is Nothing Then
                _CalvetroAddIn = value
            Else
                Throw New NotSupportedException()
            End If
        End Set
    End Property

    Shared _factory As Global.Microsoft.Office.Tools.Factory
    Friend Shared Property Factory() As Global.Microsoft.Office.Tools.Factory
        Get
            Return _factory
        End Get
        Set(ByVal value As Global.Microsoft.Office.Tools.Factory)
            'user can not set value more than one
            If _factory Is Nothing Then
                _factory = value
            Else
                Throw New NotSupportedException()
            End If
        End Set
    End Property

    Shared _ThisRibbonCollection As ThisRibbonCollection
    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            If _ThisRibbonCollection Is Nothing Then
                ' Built on first read from the factory; if the factory has not been set yet,
                ' _factory is Nothing and this throws NullReferenceException.
                _ThisRibbonCollection = New ThisRibbonCollection(_factory.GetRibbonFactory())
            End If
            Return _ThisRibbonCollection
        End Get
    End Property
End Class

<DebuggerNonUserCode(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits RibbonCollectionBase

    Friend Sub New(ByVal factory As RibbonFactory)
        MyBase.New(factory)
    End Sub

    <DebuggerNonUserCode()> _
    Friend ReadOnly Property CalvetroRibbon() As CalvetroRibbon
        Get
            ' Returns the CalvetroRibbon instance that the base collection holds.
            Return Me.GetRibbon(Of CalvetroRibbon)()
        End Get
    End Property
End Class
