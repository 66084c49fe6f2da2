' Stand-in for the Office host's part of an add-in (not Office itself): it creates the Office
' stand-in's application, starts the add-in's start class through the VSTO stand-in's life cycle,
' shows the ribbon that the add-in's XML describes and calls its callbacks, shows its task panes,
' opens a file as the active document and hands out the add-in's automation object through
' COMAddIns. Started as: mono OfficeHost.exe PowerPoint|Word|Excel|Outlook [file]
Imports System.Reflection
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools
Imports Microsoft.VisualStudio.Tools.Applications.Runtime

''' <summary>One Office application with its add-in loaded, without a window.</summary>
Public Class AddInHost
    Implements IServiceProvider

    Public ReadOnly Property Name As String
    Public ReadOnly Property Application As Object
    Public ReadOnly Property AddIn As IAddInExtension
    Public ReadOnly Property Factory As New Factory()
    ''' <summary>The object whose methods the ribbon XML's callbacks name.</summary>
    Public ReadOnly Property Ribbon As IRibbonExtensibility

    ''' <summary>Creates the application (PowerPoint, Word, Excel or Outlook) and starts its add-in, BrimeDor.Office.&lt;name&gt;.</summary>
    Public Sub New(ByVal name As String)
        Me.Name = name
        Dim standIn As Type = GetType(Factory).Assembly.GetType("Microsoft.Office.Interop." & name & ".ApplicationClass", True)
        Application = Activator.CreateInstance(standIn)
        standIn.GetMethod("Register")?.Invoke(Application, Nothing)
        Dim startClass As Type = Assembly.Load("BrimeDor.Office." & name).GetTypes().First(Function(t) t.IsDefined(GetType(StartupObjectAttribute), False))
        AddIn = DirectCast(Activator.CreateInstance(startClass, {Factory, Me}), IAddInExtension)
        AddIn.Start()
        Dim addIns = TryCast(standIn.GetProperty("COMAddIns")?.GetValue(Application, Nothing), Microsoft.Office.StandIn.AddInList)
        addIns?.Register("BrimeDor.Office." & name, "Calvetro Synergy Enterprise Office " & name & " AddIn", AddIn.AutomationObject)
        Ribbon = AddIn.RibbonExtensibility
    End Sub

    ''' <summary>The host items the add-in asks for: the application.</summary>
    Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
        Return If(serviceType.IsInstanceOfType(Application), Application, Nothing)
    End Function

    ''' <summary>The ribbon XML of the main window, asked for by that window's ribbon ID as Office names it.</summary>
    Public ReadOnly Property RibbonXml As String
        Get
            Select Case Name
                Case "Word" : Return Ribbon.GetCustomUI("Microsoft.Word.Document")
                Case "Excel" : Return Ribbon.GetCustomUI("Microsoft.Excel.Workbook")
                Case "PowerPoint" : Return Ribbon.GetCustomUI("Microsoft.PowerPoint.Presentation")
                Case Else : Return Ribbon.GetCustomUI("Microsoft.Outlook.Explorer")
            End Select
        End Get
    End Property

    ''' <summary>Calls a ribbon callback for the control, with the callback's further arguments.</summary>
    Public Function Callback(ByVal method As String, ByVal id As String, ParamArray arguments As Object()) As Object
        Dim control As New RibbonControl(id, Nothing, Nothing)
        Try
            Return Ribbon.GetType().GetMethod(method).Invoke(Ribbon, New Object() {control}.Concat(arguments).ToArray())
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>Opens the file as the active document, or a new document without one (Outlook opens none).</summary>
    Public Sub OpenDocument(ByVal file As String)
        Dim documents As Object
        Select Case Name
            Case "PowerPoint" : documents = Application.Presentations
            Case "Word" : documents = Application.Documents
            Case "Excel" : documents = Application.Workbooks
            Case Else : Return
        End Select
        If String.IsNullOrEmpty(file) Then
            Dim document As Object = documents.Add()
            ' A new presentation starts with its title slide, as PowerPoint's window gives it.
            If Name = "PowerPoint" Then document.Slides.AddSlide(1, Nothing)
        Else
            documents.Open(IO.Path.GetFullPath(file))
        End If
    End Sub

    ''' <summary>The active document's name, for the window's title.</summary>
    Public ReadOnly Property ActiveDocumentName As String
        Get
            Try
                Select Case Name
                    Case "PowerPoint" : Return Application.ActivePresentation?.Name
                    Case "Word" : Return Application.ActiveDocument?.Name
                    Case "Excel" : Return Application.ActiveWorkbook?.Name
                End Select
            Catch ex As Exception
            End Try
            Return Nothing
        End Get
    End Property

    Public Sub Shutdown()
        AddIn.Stop()
    End Sub

End Class

''' <summary>The control a ribbon callback is about.</summary>
Public Class RibbonControl
    Implements IRibbonControl

    Public Sub New(ByVal id As String, ByVal tag As String, ByVal context As Object)
        Me.Id = id
        Me.Tag = tag
        Me.Context = context
    End Sub

    Public ReadOnly Property Id As String Implements IRibbonControl.Id
    Public ReadOnly Property Tag As String Implements IRibbonControl.Tag
    Public ReadOnly Property Context As Object Implements IRibbonControl.Context
End Class

''' <summary>The host's window: the ribbon on top, the task panes on the right, the active document's name in the title.</summary>
Public Class Host
    Inherits Form

    Public Shared Sub Main(ByVal args As String())
        Windows.Forms.Application.EnableVisualStyles()
        ' An add-in's error does not end the host: it is reported, as Office does.
        AddHandler Windows.Forms.Application.ThreadException, Sub(sender, e) Console.Error.WriteLine(e.Exception)
        If args.Length = 0 Then
            Console.Error.WriteLine("mono OfficeHost.exe PowerPoint|Word|Excel|Outlook [file]")
            Return
        End If
        Windows.Forms.Application.Run(New Host(New AddInHost(args(0)), If(args.Length > 1, args(1), Nothing)))
    End Sub

    Private ReadOnly _host As AddInHost
    Private ReadOnly _panes As New Panel With {.Dock = DockStyle.Right, .Visible = False}
    Private ReadOnly _status As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Private WithEvents _title As New Timer With {.Interval = 1000, .Enabled = True}

    Public Sub New(ByVal host As AddInHost, ByVal file As String)
        _host = host
        Text = host.Name
        Size = New Size(1000, 700)
        Controls.Add(_status)
        Controls.Add(_panes)
        Controls.Add(New RibbonView(host))
        If host.Factory.CustomTaskPanes IsNot Nothing Then
            For Each pane As CustomTaskPane In host.Factory.CustomTaskPanes
                Watch(pane)
            Next
            AddHandler host.Factory.CustomTaskPanes.PaneAdded, Sub(pane, e) Watch(DirectCast(pane, CustomTaskPane))
        End If
        host.OpenDocument(file)
    End Sub

    Private Sub Watch(ByVal pane As CustomTaskPane)
        AddHandler pane.VisibleChanged, Sub() ShowPanes()
        ShowPanes()
    End Sub

    ''' <summary>Shows the visible task pane beside the document.</summary>
    Private Sub ShowPanes()
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(AddressOf ShowPanes))
            Return
        End If
        Dim shown As CustomTaskPane = _host.Factory.CustomTaskPanes.LastOrDefault(Function(p) p.Visible)
        _panes.Controls.Clear()
        If shown IsNot Nothing Then
            shown.Control.Dock = DockStyle.Fill
            shown.Control.Visible = True
            _panes.Width = Math.Max(shown.Width, 300)
            _panes.Controls.Add(shown.Control)
        End If
        _panes.Visible = shown IsNot Nothing
    End Sub

    Private Sub _title_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _title.Tick
        Dim document As String = _host.ActiveDocumentName
        Text = _host.Name & If(document Is Nothing, "", " - " & document)
        _status.Text = If(document, "")
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Try
            _host.Application.Visible = If(_host.Name = "PowerPoint", CObj(MsoTriState.msoTrue), True)
        Catch ex As MissingMemberException
        End Try
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        _host.Shutdown()
        MyBase.OnFormClosed(e)
    End Sub

End Class

''' <summary>
''' The ribbon as the add-in's XML describes it: a page per tab, a strip of its groups' controls.
''' The callbacks give labels, images, enabled, visible and pressed states, read again when the
''' add-in invalidates the ribbon or a control.
''' </summary>
Public Class RibbonView
    Inherits TabControl
    Implements IRibbonUI

    Private ReadOnly _host As AddInHost
    Private ReadOnly _controls As New List(Of KeyValuePair(Of XElement, ToolStripItem))

    Public Sub New(ByVal host As AddInHost)
        _host = host
        Dock = DockStyle.Top
        Height = 110
        Dim ui As XElement = XElement.Parse(host.RibbonXml)
        Dim ns As XNamespace = ui.Name.Namespace
        For Each tab As XElement In ui.Descendants(ns + "tab")
            Dim strip As New ToolStrip With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden, .ImageScalingSize = New Size(32, 32)}
            For Each group As XElement In tab.Elements(ns + "group")
                Dim caption As New ToolStripLabel With {.Font = New Font(strip.Font, FontStyle.Bold)}
                strip.Items.Add(caption)
                Register(group, caption)
                For Each control As XElement In group.Elements()
                    strip.Items.Add(Item(control))
                Next
                strip.Items.Add(New ToolStripSeparator())
            Next
            Dim page As New TabPage()
            page.Controls.Add(strip)
            TabPages.Add(page)
            Register(tab, New ToolStripLabel()).Tag = page
        Next
        If ui.@onLoad IsNot Nothing Then _host.Ribbon.GetType().GetMethod(ui.@onLoad).Invoke(_host.Ribbon, {Me})
        Refresh(Nothing)
    End Sub

    Private Function Register(ByVal element As XElement, ByVal item As ToolStripItem) As ToolStripItem
        _controls.Add(New KeyValuePair(Of XElement, ToolStripItem)(element, item))
        Return item
    End Function

    ''' <summary>A strip item for the control; a split button takes its own button's action and label, a menu in a menu opens its own list.</summary>
    Private Function Item(ByVal control As XElement) As ToolStripItem
        Select Case control.Name.LocalName
            Case "splitButton"
                Dim split As New ToolStripSplitButton With {.TextImageRelation = TextImageRelation.ImageAboveText}
                Dim main As XElement = control.Elements().First()
                AddHandler split.ButtonClick, Sub() Act(main, split)
                Register(main, split)
                For Each child In control.Elements().Skip(1).SelectMany(Function(m) m.Elements())
                    split.DropDownItems.Add(Item(child, True))
                Next
                Return Register(control, split)
            Case "menu", "gallery", "dynamicMenu"
                Dim menu As New ToolStripDropDownButton With {.TextImageRelation = TextImageRelation.ImageAboveText}
                For Each child In control.Elements()
                    menu.DropDownItems.Add(Item(child, True))
                Next
                Return Register(control, menu)
            Case "separator", "menuSeparator"
                Return New ToolStripSeparator()
            Case Else
                Return Item(control, False)
        End Select
    End Function

    Private Function Item(ByVal control As XElement, ByVal inMenu As Boolean) As ToolStripItem
        If control.Name.LocalName.EndsWith("eparator") Then Return New ToolStripSeparator()
        If control.Name.LocalName = "menu" Then
            Dim submenu As New ToolStripMenuItem()
            For Each child In control.Elements()
                submenu.DropDownItems.Add(Item(child, True))
            Next
            Return Register(control, submenu)
        End If
        Dim button As ToolStripItem = If(inMenu, New ToolStripMenuItem(), CType(New ToolStripButton With {.TextImageRelation = TextImageRelation.ImageAboveText}, ToolStripItem))
        AddHandler button.Click, Sub() Act(control, button)
        Return Register(control, button)
    End Function

    ''' <summary>Calls the control's onAction; a toggle button also gets its new pressed state.</summary>
    Private Sub Act(ByVal control As XElement, ByVal item As ToolStripItem)
        If control.@onAction Is Nothing Then Return
        Try
            If control.Name.LocalName = "toggleButton" Then
                _host.Callback(control.@onAction, control.@id, Not Pressed(item))
            Else
                _host.Callback(control.@onAction, control.@id)
            End If
        Catch ex As Exception
            Console.Error.WriteLine(control.@onAction & ": " & ex.ToString())
        End Try
    End Sub

    Private Shared Function Pressed(ByVal item As ToolStripItem) As Boolean
        Return If(TypeOf item Is ToolStripButton, DirectCast(item, ToolStripButton).Checked, TypeOf item Is ToolStripMenuItem AndAlso DirectCast(item, ToolStripMenuItem).Checked)
    End Function

    ''' <summary>Reads the states of the control with the id again, or of every control (id Nothing).</summary>
    Private Overloads Sub Refresh(ByVal id As String)
        If IsHandleCreated AndAlso InvokeRequired Then
            BeginInvoke(New Action(Of String)(AddressOf Refresh), id)
            Return
        End If
        For Each pair In _controls.Where(Function(c) id Is Nothing OrElse c.Key.@id = id)
            Dim control As XElement = pair.Key
            Dim item As ToolStripItem = pair.Value
            Dim label As Object = State(control, "Label")
            If label IsNot Nothing Then item.Text = CStr(label) : If TypeOf item.Tag Is TabPage Then DirectCast(item.Tag, TabPage).Text = CStr(label)
            If control.@idMso = "TabHome" Then DirectCast(item.Tag, TabPage).Text = "Home"
            Dim image As Object = State(control, "Image")
            If TypeOf image Is Image Then item.Image = DirectCast(image, Image)
            Dim tip As Object = State(control, "Screentip")
            If tip IsNot Nothing Then item.ToolTipText = CStr(tip)
            Dim enabled As Object = State(control, "Enabled")
            If enabled IsNot Nothing Then item.Enabled = CBool(enabled)
            Dim visible As Object = State(control, "Visible")
            If visible IsNot Nothing Then item.Visible = CBool(visible)
            Dim down As Object = State(control, "Pressed")
            If down IsNot Nothing Then
                If TypeOf item Is ToolStripButton Then DirectCast(item, ToolStripButton).Checked = CBool(down)
                If TypeOf item Is ToolStripMenuItem Then DirectCast(item, ToolStripMenuItem).Checked = CBool(down)
            End If
        Next
    End Sub

    ''' <summary>A state from the control's getX callback, else its x attribute; Nothing when it has neither.</summary>
    Private Function State(ByVal control As XElement, ByVal name As String) As Object
        Dim callback As XAttribute = control.Attributes().FirstOrDefault(Function(a) String.Equals(a.Name.LocalName, "get" & name, StringComparison.OrdinalIgnoreCase))
        If callback IsNot Nothing Then
            Try
                Return _host.Callback(callback.Value, control.@id)
            Catch ex As Exception
                Console.Error.WriteLine(callback.Value & "(" & control.@id & "): " & ex.Message)
                Return Nothing
            End Try
        End If
        Dim value As XAttribute = control.Attributes().FirstOrDefault(Function(a) String.Equals(a.Name.LocalName, name, StringComparison.OrdinalIgnoreCase))
        If value Is Nothing OrElse name = "Image" Then Return Nothing
        If name = "Label" OrElse name = "Screentip" Then Return value.Value
        Return Boolean.Parse(value.Value)
    End Function

    Public Overloads Sub Invalidate() Implements IRibbonUI.Invalidate
        Refresh(Nothing)
    End Sub

    Public Sub InvalidateControl(ByVal ControlID As String) Implements IRibbonUI.InvalidateControl
        Refresh(ControlID)
    End Sub

End Class
