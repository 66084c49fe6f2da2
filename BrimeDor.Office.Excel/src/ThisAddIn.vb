' Wires the Excel host into the add-in. The constructor stores the factory in Globals, and
' Initialize then takes Excel's Application, publishes the instance through Globals and builds the
' task pane collection from that factory, so this order must hold. The wrapper, task pane manager,
' UI helper and automation object are each created on first use and then reused. Startup loads
' settings once, guarded by a flag the ribbon's load handler also checks. Workbook events ask the
' UI helper to re-check whether add-in actions are allowed.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports BrimeDor.Office.Personalization

''' <summary>
''' Excel's add-in: it loads the settings at start, gives Excel the Synergy ribbon and the
''' automation object that web pages open documents through, and keeps the ribbon in step with
''' the workbooks.
''' </summary>
<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0)> _
Public NotInheritable Class CalvetroAddIn
    Inherits Global.Microsoft.Office.Tools.AddInBase

    Friend WithEvents CustomTaskPanes As Global.Microsoft.Office.Tools.CustomTaskPaneCollection
    Friend WithEvents Application As Global.Microsoft.Office.Interop.Excel.Application
    Public isSettingsLoaded As Boolean

    Private _calvetroTaskPaneManager As CalvetroTaskPaneManager
    Private _excelWrapper As ExcelWrapper
    Private _excelUIHelper As ExcelUIHelper
    Private _excelOpenGALNENIX As ExcelOpenGALNENIX

    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Factory, ByVal serviceProvider As Global.System.IServiceProvider)
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        ' Set before Initialize runs, because Initialize and the Ribbons property both read
        ' Globals.Factory.
        Globals.Factory = factory
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.Excel.Application)(GetType(Global.Microsoft.Office.Interop.Excel.Application), "Application")
        ' Published only after Application is assigned, so code that reaches the add-in through
        ' Globals finds Application already set.
        Globals.CalvetroAddIn = Me
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
    End Sub

    Protected Overrides Sub OnShutdown()
        CType(Me.CustomTaskPanes, Global.System.IDisposable).Dispose()
        MyBase.OnShutdown()
    End Sub

    Friend ReadOnly Property CalvetroTaskPaneManager() As CalvetroTaskPaneManager
        Get
            If _calvetroTaskPaneManager Is Nothing Then
                ' Reading ExcelWrapper here creates the wrapper first if it does not exist yet,
                ' and the manager starts hidden.
                _calvetroTaskPaneManager = New CalvetroTaskPaneManager(OfficeCore.Setting.DefaultWebSite(False), ExcelWrapper, CustomTaskPanes, Nothing)
                _calvetroTaskPaneManager.Visible = False
            End If
            Return _calvetroTaskPaneManager
        End Get
    End Property

    Friend ReadOnly Property ExcelWrapper() As ExcelWrapper
        Get
            If _excelWrapper Is Nothing Then _excelWrapper = New ExcelWrapper(Application)
            Return _excelWrapper
        End Get
    End Property

    Private ReadOnly Property UIHelper() As ExcelUIHelper
        Get
            If _excelUIHelper Is Nothing Then _excelUIHelper = New ExcelUIHelper()
            Return _excelUIHelper
        End Get
    End Property

    Protected Overrides Function CreateRibbonExtensibilityObject() As IRibbonExtensibility
        Return New SynergyRibbon()
    End Function

    ''' <summary>The same object for every automation client.</summary>
    Protected Overrides Function RequestComAddInAutomationService() As Object
        If _excelOpenGALNENIX Is Nothing Then _excelOpenGALNENIX = New ExcelOpenGALNENIX()
        Return _excelOpenGALNENIX
    End Function

    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        ' A context is created only when none exists, so an existing one is kept.
        If Client.ApplicationContext.Current Is Nothing Then Client.ApplicationRuntime.CreateCurrentContext(Of Client.OfficeApplicationContext)()
        ' If this sets the flag first, the ribbon's load handler skips its server settings load;
        ' if the ribbon sets it first, this load is skipped.
        If Not isSettingsLoaded Then
            OfficeCore.LoadGALNENIXOfficeSettings()
            isSettingsLoaded = True
        End If
        ' Runs on every startup, whether or not settings were loaded above.
        OfficeCore.LaunchConfigWizard(True)
    End Sub

    ''' <summary>
    ''' One handler serves open, new and activate; Wb is not used, and False is passed for all
    ''' three.
    ''' </summary>
    Private Sub Application_WorkbookOpen(ByVal Wb As Global.Microsoft.Office.Interop.Excel.Workbook) Handles Application.WorkbookOpen, Application.NewWorkbook, Application.WorkbookActivate
        UIHelper.CheckIsAllowExecuteAddInActions(False)
    End Sub

    ''' <summary>
    ''' Passes True to mark a closing workbook; Cancel is left unchanged, so the close goes ahead.
    ''' </summary>
    Private Sub Application_WorkbookBeforeClose(ByVal Wb As Global.Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean) Handles Application.WorkbookBeforeClose
        UIHelper.CheckIsAllowExecuteAddInActions(True)
    End Sub

End Class

Friend NotInheritable Class Globals
    Private Sub New()
    End Sub

    Friend Shared Property CalvetroAddIn As CalvetroAddIn
    Friend Shared Property Factory As Global.Microsoft.Office.Tools.Factory

    Private Shared _ribbons As ThisRibbonCollection
    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            ' Needs Factory, which the add-in constructor sets; the collection is built once and
            ' then reused.
            If _ribbons Is Nothing Then _ribbons = New ThisRibbonCollection(Factory.GetRibbonFactory())
            Return _ribbons
        End Get
    End Property
End Class

Partial Friend NotInheritable Class ThisRibbonCollection
    Inherits RibbonCollectionBase

    Friend Sub New(ByVal factory As RibbonFactory)
        MyBase.New(factory)
    End Sub
End Class
