Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports BrimeDor.Office.OfficeModel.DocumentModel

''' <summary>
''' Word's add-in: it loads the settings at start, gives Word the Synergy ribbon and the
''' automation object that web pages open documents through, keeps a WordDocument (with its own
''' task pane) per open document and the ribbon in step with the documents.
''' </summary>
<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0)> _
Public NotInheritable Class CalvetroAddIn
    Inherits Global.Microsoft.Office.Tools.AddInBase

    Friend WithEvents CustomTaskPanes As Global.Microsoft.Office.Tools.CustomTaskPaneCollection
    Friend WithEvents Application As Global.Microsoft.Office.Interop.Word.Application
    Friend _isSettingsLoaded As Boolean

    Private ReadOnly _wordDocuments As New List(Of WordDocument)
    Private _wordWrapper As WordWrapper
    Private _wordUIHelper As WordUIHelper
    Private _wordWIcon As WordWIcon

    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Factory, ByVal serviceProvider As Global.System.IServiceProvider)
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        Globals.Factory = factory
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.Word.Application)(GetType(Global.Microsoft.Office.Interop.Word.Application), "Application")
        Globals.CalvetroAddIn = Me
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
    End Sub

    Protected Overrides Sub OnShutdown()
        CType(Me.CustomTaskPanes, Global.System.IDisposable).Dispose()
        MyBase.OnShutdown()
    End Sub

    Friend ReadOnly Property WordWrapper() As WordWrapper
        Get
            If _wordWrapper Is Nothing Then _wordWrapper = New WordWrapper(Application)
            Return _wordWrapper
        End Get
    End Property

    Private ReadOnly Property UIHelper() As WordUIHelper
        Get
            If _wordUIHelper Is Nothing Then _wordUIHelper = New WordUIHelper()
            Return _wordUIHelper
        End Get
    End Property

    ''' <summary>The WordDocument of the document, made when the document is first asked for; it leaves the list when its window closes.</summary>
    Friend Function FindWordDocument(ByVal document As Global.Microsoft.Office.Interop.Word.Document) As WordDocument
        Dim found As WordDocument = _wordDocuments.FirstOrDefault(Function(d) d.Window Is document)
        If found Is Nothing AndAlso document IsNot Nothing Then
            found = New WordDocument(document)
            AddHandler found.Close, Sub(sender, e) _wordDocuments.Remove(DirectCast(sender, WordDocument))
            _wordDocuments.Add(found)
        End If
        Return found
    End Function

    ''' <summary>The lookup number of a merge field, as the mail merge fields list it.</summary>
    Friend Function GetLookup(ByVal fieldName As String) As String
        Return WordDocumentHelper.MailMergeGetLookup(fieldName)
    End Function

    Protected Overrides Function CreateRibbonExtensibilityObject() As IRibbonExtensibility
        Return New SynergyRibbon()
    End Function

    ''' <summary>The same object for every automation client.</summary>
    Protected Overrides Function RequestComAddInAutomationService() As Object
        If _wordWIcon Is Nothing Then _wordWIcon = New WordWIcon()
        Return _wordWIcon
    End Function

    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        If Client.ApplicationContext.Current Is Nothing Then Client.ApplicationRuntime.CreateCurrentContext(Of Client.OfficeApplicationContext)()
        If Not _isSettingsLoaded Then
            OfficeCore.LoadGALNENIXOfficeSettings()
            _isSettingsLoaded = True
        End If
        OfficeCore.LaunchConfigWizard(True)
        ' A merge field put into the document (the mail merge plug-in says so) enables the target group and the merge.
        AddHandler WordWrapper.DocumentChanged, AddressOf UIHelper.ShowHideMailMergeButtons
    End Sub

    Private Sub Application_DocumentChange() Handles Application.DocumentChange
        UIHelper.CheckIsAllowExecuteAddInActions(False)
    End Sub

    Private Sub Application_DocumentOpen(ByVal Doc As Global.Microsoft.Office.Interop.Word.Document) Handles Application.DocumentOpen
        UIHelper.CheckIsAllowExecuteAddInActions(False)
    End Sub

    Private Sub Application_DocumentBeforeClose(ByVal Doc As Global.Microsoft.Office.Interop.Word.Document, ByRef Cancel As Boolean) Handles Application.DocumentBeforeClose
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
            If _ribbons Is Nothing Then _ribbons = New ThisRibbonCollection(Factory.GetRibbonFactory())
            Return _ribbons
        End Get
    End Property
End Class

Friend NotInheritable Class ThisRibbonCollection
    Inherits RibbonCollectionBase

    Friend Sub New(ByVal factory As RibbonFactory)
        MyBase.New(factory)
    End Sub

    Friend ReadOnly Property CalvetroRibbon() As CalvetroRibbon
        Get
            Return Me.GetRibbon(Of CalvetroRibbon)()
        End Get
    End Property
End Class
