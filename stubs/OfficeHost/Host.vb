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
    Public ReadOnly Property Factory As Factory
    ''' <summary>The object whose methods the ribbon XML's callbacks name.</summary>
    Public ReadOnly Property Ribbon As IRibbonExtensibility

    ''' <summary>
    ''' Creates the application (PowerPoint, Word, Excel or Outlook) and starts its add-in,
    ''' BrimeDor.Office.&lt;name&gt;; version, when given, is the application's (Outlook "12.0");
    ''' mailbox, Outlook's mails (a file, or a folder of them), there before the add-in starts.
    ''' </summary>
    Public Sub New(ByVal name As String, Optional ByVal version As String = Nothing, Optional ByVal mailbox As String = Nothing)
        Me.Name = name
        Factory = If(name = "Outlook", New Microsoft.Office.Tools.Outlook.Factory(), New Factory())
        Dim standIn As Type = GetType(Factory).Assembly.GetType("Microsoft.Office.Interop." & name & ".ApplicationClass", True)
        Application = Activator.CreateInstance(standIn)
        standIn.GetMethod("Register")?.Invoke(Application, Nothing)
        If version IsNot Nothing Then Application.Version = version
        If name = "Outlook" Then OpenDocument(mailbox)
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
        Return CallbackIn(Nothing, method, id, arguments)
    End Function

    ''' <summary>A ribbon callback for the control of a window (context: an Outlook inspector or explorer).</summary>
    Public Function CallbackIn(ByVal context As Object, ByVal method As String, ByVal id As String, ParamArray arguments As Object()) As Object
        Dim control As New RibbonControl(id, Nothing, context)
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
            Case Else
                ' Outlook: the mails of the file (or of the folder's .eml files) arrive in the Inbox, a
                ' subfolder's in an Inbox folder of its name.
                If Not String.IsNullOrEmpty(file) Then
                    For Each mail As String In If(IO.Directory.Exists(file), IO.Directory.GetFiles(file, "*.eml", IO.SearchOption.AllDirectories), {file})
                        Dim received As Object = Receive(IO.File.ReadAllText(mail))
                        Dim folder As String = IO.Path.GetFileName(IO.Path.GetDirectoryName(IO.Path.GetFullPath(mail)))
                        If IO.Directory.Exists(file) AndAlso IO.Path.GetFullPath(IO.Path.GetDirectoryName(mail)) <> IO.Path.GetFullPath(file).TrimEnd("/"c) Then
                            Dim inbox As Object = Application.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)
                            Dim target As Object = Nothing
                            For Each child As Object In inbox.Folders
                                If child.Name = folder Then target = child
                            Next
                            received.Move(If(target, inbox.Folders.Add(folder)))
                        End If
                    Next
                End If
                Return
        End Select
        If String.IsNullOrEmpty(file) Then
            Dim document As Object = documents.Add()
            ' A new presentation starts with its title slide, as PowerPoint's window gives it.
            If Name = "PowerPoint" Then document.Slides.AddSlide(1, Nothing)
        Else
            documents.Open(IO.Path.GetFullPath(file))
        End If
    End Sub

    ''' <summary>Delivers a mail written as "From:" and "Subject:" lines, an empty line and the text.</summary>
    Private Function Receive(ByVal message As String) As Object
        Dim parts As String() = message.Replace(vbCrLf, vbLf).Split({vbLf & vbLf}, 2, StringSplitOptions.None)
        Dim headers = parts(0).Split(CChar(vbLf)).Select(Function(l) l.Split({":"c}, 2)).Where(Function(h) h.Length = 2).ToDictionary(Function(h) h(0).Trim().ToLowerInvariant(), Function(h) h(1).Trim())
        Return Application.Receive(If(headers.ContainsKey("from"), headers("from"), ""), If(headers.ContainsKey("subject"), headers("subject"), ""), If(parts.Length > 1, parts(1), ""))
    End Function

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

    ''' <summary>Text dropped on Word's document goes in at the drop point (here the end of its text), never over the selection, and is left selected.</summary>
    Public Sub DropText(ByVal text As String)
        Dim content As Object = Application.ActiveDocument.Content
        Dim dropped As Object = Application.ActiveDocument.Range(content.End, content.End)
        dropped.InsertAfter(text)
        dropped.Select()
    End Sub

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
            Console.Error.WriteLine("mono OfficeHost.exe PowerPoint|Word|Excel|Outlook [file] [--version N]")
            Return
        End If
        Dim options As List(Of String) = args.ToList()
        Dim version As Integer = options.IndexOf("--version")
        Dim versionNumber As String = If(version > 0 AndAlso version + 1 < options.Count, options(version + 1) & ".0", Nothing)
        If version > 0 Then options.RemoveRange(version, Math.Min(2, options.Count - version))
        Dim file As String = If(options.Count > 1, options(1), Nothing)
        Windows.Forms.Application.Run(New Host(New AddInHost(options(0), versionNumber, file), file))
    End Sub

    Private ReadOnly _host As AddInHost
    Private ReadOnly _status As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .UseMnemonic = False}
    Private WithEvents _title As New Timer With {.Interval = 1000, .Enabled = True}

    Public Sub New(ByVal host As AddInHost, ByVal file As String)
        _host = host
        Text = host.Name
        Size = New Size(1000, 700)
        Controls.Add(If(host.Name = "Outlook", CType(New OutlookView(host), Control), _status))
        ' Outlook's main window becomes the active one when it is activated.
        If host.Name = "Outlook" Then AddHandler Activated, Sub() host.Application.ActiveExplorer().Activate()
        If host.Name = "Word" Then
            ' Word's document takes text dropped on it.
            _status.AllowDrop = True
            AddHandler _status.DragEnter, Sub(sender, e) e.Effect = If(e.Data.GetDataPresent(DataFormats.Text), e.AllowedEffect And DragDropEffects.Move, DragDropEffects.None)
            AddHandler _status.DragDrop, Sub(sender, e) host.DropText(CStr(e.Data.GetData(DataFormats.Text)))
        End If
        ' The main window's task panes: all but those of Outlook's item windows.
        Controls.Add(New TaskPaneArea(host, Function(pane) Not TypeOf pane.Window Is Microsoft.Office.Interop.Outlook.Inspector))
        Controls.Add(New RibbonView(host))
        If host.Name <> "Outlook" Then host.OpenDocument(file)
    End Sub

    Private Sub _title_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _title.Tick
        Dim document As String = _host.ActiveDocumentName
        Text = _host.Name & If(document Is Nothing, "", " - " & document)
        ' Word's document shows its text under its name.
        _status.Text = If(document, "") & If(document IsNot Nothing AndAlso _host.Name = "Word", vbCrLf & vbCrLf & CStr(_host.Application.ActiveDocument.Content.Text), "")
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Try
            _host.Application.Visible = If(_host.Name = "PowerPoint", CObj(MsoTriState.msoTrue), True)
        Catch ex As MissingMemberException
        End Try
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        ' Outlook's main window closes with the host's.
        If _host.Name = "Outlook" Then _host.Application.ActiveExplorer().CloseWindow()
        _host.Shutdown()
        MyBase.OnFormClosed(e)
    End Sub

End Class

''' <summary>The visible task pane of a window (in Office each window has its own) beside its content.</summary>
Public Class TaskPaneArea
    Inherits Panel

    Private ReadOnly _host As AddInHost
    Private ReadOnly _ofWindow As Func(Of CustomTaskPane, Boolean)

    ''' <summary>The panes that ofWindow says belong to the window.</summary>
    Public Sub New(ByVal host As AddInHost, ByVal ofWindow As Func(Of CustomTaskPane, Boolean))
        _host = host
        _ofWindow = ofWindow
        Dock = DockStyle.Right
        Visible = False
        If host.Factory.CustomTaskPanes IsNot Nothing Then
            For Each pane As CustomTaskPane In host.Factory.CustomTaskPanes
                Watch(pane)
            Next
            AddHandler host.Factory.CustomTaskPanes.PaneAdded, Sub(pane, e) Watch(DirectCast(pane, CustomTaskPane))
        End If
        AddHandler Resize, Sub() If Controls.Count > 0 Then Controls(0).Size = ClientSize
    End Sub

    Private Sub Watch(ByVal pane As CustomTaskPane)
        If Not _ofWindow(pane) Then Return
        AddHandler pane.VisibleChanged, Sub() ShowPanes()
        AddHandler pane.WidthChanged, Sub() ShowPanes()
        ShowPanes()
    End Sub

    Private Sub ShowPanes()
        If IsDisposed Then Return
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(AddressOf ShowPanes))
            Return
        End If
        Dim shown As CustomTaskPane = _host.Factory.CustomTaskPanes.LastOrDefault(Function(p) p.Visible AndAlso _ofWindow(p))
        Controls.Clear()
        If shown IsNot Nothing Then
            ' As in Office, the pane sizes its control when the pane is sized, and a control that
            ' widens itself is not held back (the add-in then widens the pane).
            shown.Control.Dock = DockStyle.None
            shown.Control.Visible = True
            Width = Math.Max(shown.Width, 300)
            Controls.Add(shown.Control)
            shown.Control.Bounds = New Rectangle(Point.Empty, ClientSize)
        End If
        Visible = shown IsNot Nothing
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
    Private ReadOnly _context As Object
    Private ReadOnly _controls As New List(Of KeyValuePair(Of XElement, ToolStripItem))
    ''' <summary>The ribbons of the open windows: as in Outlook, the add-in's IRibbonUI stands for all of them.</summary>
    Private Shared ReadOnly Shown As New List(Of RibbonView)

    ''' <summary>The ribbon of the main window, or of the window (context) that Office asks by ribbonId.</summary>
    Public Sub New(ByVal host As AddInHost, Optional ByVal ribbonId As String = Nothing, Optional ByVal context As Object = Nothing)
        _host = host
        _context = context
        Dock = DockStyle.Top
        Height = 110
        Dim ui As XElement = XElement.Parse(If(ribbonId Is Nothing, host.RibbonXml, host.Ribbon.GetCustomUI(ribbonId)))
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
        Shown.Add(Me)
        AddHandler HandleDestroyed, Sub() Shown.Remove(Me)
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
                If control.@getItemCount IsNot Nothing Then AddHandler menu.DropDownOpening, Sub() FillItems(control, menu)
                Return Register(control, menu)
            Case "editBox"
                ' Mono sizes an auto-sized box to nothing: the box keeps its width.
                Dim box As New ToolStripTextBox With {.AutoSize = False, .Width = 160, .ControlAlign = ContentAlignment.TopLeft}
                ' As Office does, the text is passed on Enter and when the box loses the focus with a changed text.
                Dim passed As String = String.Empty
                Dim pass = Sub()
                               If box.Text = passed Then Return
                               passed = box.Text
                               _host.CallbackIn(_context, control.@onChange, control.@id, box.Text)
                           End Sub
                AddHandler box.KeyDown, Sub(sender, e) If e.KeyCode = Keys.Enter Then pass()
                AddHandler box.Leave, Sub() pass()
                Return Register(control, box)
            Case "separator", "menuSeparator"
                Return New ToolStripSeparator()
            Case Else
                Return Item(control, False)
        End Select
    End Function

    ''' <summary>A gallery's items as its getItemCount and getItemLabel give them; a click calls onAction with the item's id and index.</summary>
    Private Sub FillItems(ByVal control As XElement, ByVal menu As ToolStripDropDownButton)
        menu.DropDownItems.Clear()
        Dim count As Integer = CInt(_host.CallbackIn(_context, control.@getItemCount, control.@id))
        For i As Integer = 0 To count - 1
            Dim index As Integer = i
            Dim label As String = If(control.@getItemLabel Is Nothing, Nothing, CStr(_host.CallbackIn(_context, control.@getItemLabel, control.@id, index)))
            menu.DropDownItems.Add(label, Nothing, Sub() Act(control, index))
        Next
    End Sub

    ''' <summary>Calls a gallery's onAction for its item.</summary>
    Private Sub Act(ByVal control As XElement, ByVal index As Integer)
        Try
            _host.CallbackIn(_context, control.@onAction, control.@id, control.@id & "Item" & index, index)
        Catch ex As Exception
            Console.Error.WriteLine(control.@onAction & ": " & ex.ToString())
        End Try
    End Sub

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
                ' As Office does, a click flips the toggle before the add-in hears of it.
                Dim down As Boolean = Not Pressed(item)
                SetPressed(item, down)
                _host.CallbackIn(_context, control.@onAction, control.@id, down)
            Else
                _host.CallbackIn(_context, control.@onAction, control.@id)
            End If
        Catch ex As Exception
            Console.Error.WriteLine(control.@onAction & ": " & ex.ToString())
        End Try
    End Sub

    Private Shared Function Pressed(ByVal item As ToolStripItem) As Boolean
        Return If(TypeOf item Is ToolStripButton, DirectCast(item, ToolStripButton).Checked, TypeOf item Is ToolStripMenuItem AndAlso DirectCast(item, ToolStripMenuItem).Checked)
    End Function

    Private Shared Sub SetPressed(ByVal item As ToolStripItem, ByVal down As Boolean)
        If TypeOf item Is ToolStripButton Then DirectCast(item, ToolStripButton).Checked = down
        If TypeOf item Is ToolStripMenuItem Then DirectCast(item, ToolStripMenuItem).Checked = down
    End Sub

    ''' <summary>Reads the states of the control with the id again, or of every control (id Nothing).</summary>
    Private Overloads Sub Refresh(ByVal id As String)
        If IsHandleCreated AndAlso InvokeRequired Then
            BeginInvoke(New Action(Of String)(AddressOf Refresh), id)
            Return
        End If
        For Each pair In _controls.Where(Function(c) id Is Nothing OrElse c.Key.@id = id)
            Dim control As XElement = pair.Key
            Dim item As ToolStripItem = pair.Value
            Dim text As Object = State(control, "Text")
            If text IsNot Nothing Then item.Text = CStr(text)
            Dim label As Object = State(control, "Label")
            If label IsNot Nothing Then item.Text = CStr(label) : If TypeOf item.Tag Is TabPage Then DirectCast(item.Tag, TabPage).Text = CStr(label)
            ' Office's own tabs by the names Office shows (Outlook's main window: Home; a mail's: Message).
            If control.@idMso = "TabHome" OrElse control.@idMso = "TabMail" Then DirectCast(item.Tag, TabPage).Text = "Home"
            If control.@idMso = "TabReadMessage" OrElse control.@idMso = "TabNewMailMessage" Then DirectCast(item.Tag, TabPage).Text = "Message"
            Dim image As Object = State(control, "Image")
            If TypeOf image Is Image Then item.Image = DirectCast(image, Image)
            Dim tip As Object = State(control, "Screentip")
            If tip IsNot Nothing Then item.ToolTipText = CStr(tip)
            Dim enabled As Object = State(control, "Enabled")
            If enabled IsNot Nothing Then item.Enabled = CBool(enabled)
            Dim visible As Object = State(control, "Visible")
            ' As in Office, what a hidden group holds is hidden with it.
            Dim group As XElement = control.Ancestors(control.Name.Namespace + "group").FirstOrDefault()
            If group IsNot Nothing AndAlso Not CBool(If(State(group, "Visible"), True)) Then visible = False
            If visible IsNot Nothing Then item.Visible = CBool(visible)
            Dim down As Object = State(control, "Pressed")
            If down IsNot Nothing Then SetPressed(item, CBool(down))
        Next
    End Sub

    ''' <summary>A state from the control's getX callback, else its x attribute; Nothing when it has neither.</summary>
    Private Function State(ByVal control As XElement, ByVal name As String) As Object
        Dim callback As XAttribute = control.Attributes().FirstOrDefault(Function(a) String.Equals(a.Name.LocalName, "get" & name, StringComparison.OrdinalIgnoreCase))
        If callback IsNot Nothing Then
            Try
                Return _host.CallbackIn(_context, callback.Value, control.@id)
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
        For Each view As RibbonView In Shown.Where(Function(v) v._host Is _host).ToArray()
            view.Refresh(Nothing)
        Next
    End Sub

    Public Sub InvalidateControl(ByVal ControlID As String) Implements IRibbonUI.InvalidateControl
        For Each view As RibbonView In Shown.Where(Function(v) v._host Is _host).ToArray()
            view.Refresh(ControlID)
        Next
    End Sub

End Class

''' <summary>
''' Outlook's main window below the ribbon: the mailbox's folders, the current folder's items (a
''' click selects them, a double click opens one) or the address its web view shows, and a window
''' with its own ribbon for each item opened.
''' </summary>
Public Class OutlookView
    Inherits SplitContainer

    Private ReadOnly _host As AddInHost
    Private ReadOnly _explorer As Object
    Private ReadOnly _folders As New ListBox With {.Dock = DockStyle.Fill}
    Private ReadOnly _items As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .HideSelection = False}
    Private ReadOnly _web As New Label With {.Dock = DockStyle.Top, .Height = 40, .Visible = False}
    Private WithEvents _refresh As New Timer With {.Interval = 1000, .Enabled = True}

    Public Sub New(ByVal host As AddInHost)
        _host = host
        _explorer = host.Application.ActiveExplorer()
        Dock = DockStyle.Fill
        Panel1.Controls.Add(_folders)
        Panel2.Controls.Add(_items)
        Panel2.Controls.Add(_web)
        ' As Outlook's New, an item of the current folder's kind (a mail, in the Calendar an appointment).
        Dim newItem As New Button With {.Text = "New", .Dock = DockStyle.Bottom}
        AddHandler newItem.Click, Sub() host.Application.CreateItem(_explorer.CurrentFolder.DefaultItemType).Display()
        Panel1.Controls.Add(newItem)
        ' As in Outlook, the selected items dragged onto a folder move there.
        AddHandler _items.ItemDrag, Sub() _items.DoDragDrop(_items.SelectedItems.Cast(Of ListViewItem)().Select(Function(i) i.Tag).ToArray(), DragDropEffects.Move)
        _folders.AllowDrop = True
        AddHandler _folders.DragOver, Sub(sender, e) e.Effect = If(e.Data.GetDataPresent(GetType(Object())), DragDropEffects.Move, DragDropEffects.None)
        AddHandler _folders.DragDrop, Sub(sender, e)
                                          Dim index As Integer = _folders.IndexFromPoint(_folders.PointToClient(New Point(e.X, e.Y)))
                                          If index < 0 Then Return
                                          For Each item As Object In DirectCast(e.Data.GetData(GetType(Object())), Object())
                                              item.Move(DirectCast(_folders.Items(index), FolderEntry).Folder)
                                          Next
                                      End Sub
        AddHandler _folders.SelectedIndexChanged, Sub() If _folders.SelectedItem IsNot Nothing Then _explorer.CurrentFolder = DirectCast(_folders.SelectedItem, FolderEntry).Folder
        AddHandler _items.SelectedIndexChanged, Sub() _explorer.Select(_items.SelectedItems.Cast(Of ListViewItem)().Select(Function(i) i.Tag).ToArray())
        AddHandler _items.DoubleClick, Sub() If _items.SelectedItems.Count = 1 Then _items.SelectedItems(0).Tag.Display()
        AddHandler _folders.MouseUp, Sub(sender, e)
                                         Dim index As Integer = _folders.IndexFromPoint(e.Location)
                                         If e.Button = MouseButtons.Right AndAlso index >= 0 Then ContextMenu("ContextMenuFolder", DirectCast(_folders.Items(index), FolderEntry).Folder).Show(_folders, e.Location)
                                     End Sub
        AddHandler _items.MouseUp, Sub(sender, e) If e.Button = MouseButtons.Right AndAlso _items.SelectedItems.Count > 0 Then ContextMenu(If(_items.SelectedItems.Count = 1, "ContextMenuMailItem", "ContextMenuMultipleItems"), _explorer.Selection).Show(_items, e.Location)
        AddHandler DirectCast(host.Application, Microsoft.Office.Interop.Outlook.Application).Inspectors.NewInspector, AddressOf ShowInspector
        If Val(host.Application.Version) < 14 Then Panel2.Controls.Add(New CommandBarsView(_explorer.CommandBars))
        ShowFolders()
    End Sub

    ''' <summary>The add-in's entries of one of Outlook's context menus, for the folder or the selection (context).</summary>
    Private Function ContextMenu(ByVal idMso As String, ByVal context As Object) As ContextMenuStrip
        Dim ui As XElement = XElement.Parse(_host.RibbonXml)
        Dim menu As New ContextMenuStrip()
        For Each control As XElement In ui.Descendants(ui.Name.Namespace + "contextMenu").Where(Function(m) m.@idMso = idMso).Elements()
            Dim button As XElement = control
            Try
                If button.@getVisible IsNot Nothing AndAlso Not CBool(_host.CallbackIn(context, button.@getVisible, button.@id)) Then Continue For
                Dim label As String = If(button.@getLabel Is Nothing, button.@label, CStr(_host.CallbackIn(context, button.@getLabel, button.@id)))
                Dim item As ToolStripItem = menu.Items.Add(label, Nothing, Sub() _host.CallbackIn(context, button.@onAction, button.@id))
                If button.@getEnabled IsNot Nothing Then item.Enabled = CBool(_host.CallbackIn(context, button.@getEnabled, button.@id))
            Catch ex As Exception
                Console.Error.WriteLine(button.@id & ": " & ex.Message)
            End Try
        Next
        Return menu
    End Function

    Private Class FolderEntry
        Public Folder As Object
        Public Depth As Integer
        Public Overrides Function ToString() As String
            Return New String(" "c, 4 * Depth) & Folder.Name
        End Function
    End Class

    ''' <summary>The mailbox's folders, each followed by its own.</summary>
    Private Function AllFolders(ByVal folders As Object, ByVal depth As Integer) As IEnumerable(Of FolderEntry)
        Dim entries As New List(Of FolderEntry)
        For Each folder As Object In folders
            entries.Add(New FolderEntry With {.Folder = folder, .Depth = depth})
            entries.AddRange(AllFolders(folder.Folders, depth + 1))
        Next
        Return entries
    End Function

    Private Sub ShowFolders()
        _folders.Items.Clear()
        _folders.Items.AddRange(AllFolders(_host.Application.Session.Folders, 0).ToArray())
        ShowFolder()
    End Sub

    ''' <summary>The columns of the folder's table view (the add-in adds Saved to a mail folder's).</summary>
    Private Shared Function Fields(ByVal folder As Object) As Object()
        Return DirectCast(folder.CurrentView.ViewFields, IEnumerable).Cast(Of Object)().ToArray()
    End Function

    ''' <summary>An item's value in a column: its sender, subject or received time, else its user property of that name.</summary>
    Private Shared Function Cell(ByVal item As Object, ByVal field As Object) As String
        ' A contact is listed by its own fields: e-mail, and name with company.
        Dim contact As Boolean = TypeOf item Is Microsoft.Office.Interop.Outlook.ContactItem
        Dim mail As Boolean = TypeOf item Is Microsoft.Office.Interop.Outlook.MailItem
        Select Case CStr(field.ViewXMLSchemaName)
            Case "From" : Return If(contact, item.Email1Address, If(mail, item.SenderEmailAddress, ""))
            Case "Subject" : Return If(contact, item.FullName & " (" & item.CompanyName & ")", item.Subject)
            Case "Received" : Return If(mail, CStr(item.ReceivedTime), "")
        End Select
        Dim value As Object = item.UserProperties.Find(field.ViewXMLSchemaName)
        Return If(value Is Nothing, "", CStr(value.Value))
    End Function

    ''' <summary>The current folder's items in the columns of its view, or its web view's address.</summary>
    Private Sub ShowFolder()
        Dim folder As Object = _explorer.CurrentFolder
        _shown = folder
        _web.Text = "Web view: " & folder.WebViewURL
        _web.Visible = folder.WebViewOn
        _items.Visible = Not folder.WebViewOn
        _items.Items.Clear()
        _items.Columns.Clear()
        Dim columns As Object() = Fields(folder)
        For Each field As Object In columns
            _items.Columns.Add(CStr(field.ColumnFormat.Label), If(field.ViewXMLSchemaName = "Subject", 360, 180))
        Next
        For Each item As Object In folder.Items
            _items.Items.Add(New ListViewItem(columns.Select(Function(field) Cell(item, field)).ToArray()) With {.Tag = item})
        Next
    End Sub

    Private _shown As Object

    Private Sub _refresh_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _refresh.Tick
        Dim folder As Object = _explorer.CurrentFolder
        Dim columns As Object() = Fields(folder)
        If _folders.Items.Count <> AllFolders(_host.Application.Session.Folders, 0).Count() Then ShowFolders()
        If folder IsNot _shown OrElse folder.WebViewOn = _items.Visible OrElse (Not folder.WebViewOn AndAlso _items.Items.Count <> folder.Items.Count) OrElse _web.Text <> "Web view: " & folder.WebViewURL OrElse _items.Columns.Count <> columns.Length Then
            ShowFolder()
            Return
        End If
        ' The values change as the add-in saves (Saved).
        For Each shown As ListViewItem In _items.Items
            For Each column As Integer In Enumerable.Range(0, _items.Columns.Count)
                Dim value As String = Cell(shown.Tag, columns(column))
                If shown.SubItems(column).Text <> value Then shown.SubItems(column).Text = value
            Next
        Next
    End Sub

    ''' <summary>A window for the opened item (a mail, post, contact or appointment): its ribbon and its subject, addresses and text.</summary>
    Private Sub ShowInspector(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector)
        Dim item As Object = inspector.CurrentItem
        Dim mail As Boolean = TypeOf item Is Microsoft.Office.Interop.Outlook.MailItem
        Dim compose As Boolean = mail AndAlso Not item.Sent
        ' A contact shows its own fields: name, e-mail and company; an appointment its subject, location and text.
        Dim contact As Boolean = TypeOf item Is Microsoft.Office.Interop.Outlook.ContactItem
        Dim appointment As Boolean = TypeOf item Is Microsoft.Office.Interop.Outlook.AppointmentItem
        Dim window As New Form With {.Text = If(contact, item.FullName, If(item.Subject, "Untitled")), .Size = New Size(1000, 500)}
        Dim fixed As Boolean = Not (compose OrElse appointment)
        Dim text As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = fixed, .Text = If(contact, item.CompanyName, item.Body)}
        Dim header As New TextBox With {.Dock = DockStyle.Top, .ReadOnly = fixed, .Text = If(contact, item.Email1Address, If(appointment, item.Location, If(compose, item.To, If(mail, item.SenderEmailAddress, ""))))}
        Dim subject As New TextBox With {.Dock = DockStyle.Top, .ReadOnly = fixed, .Text = If(contact, item.FullName, item.Subject)}
        window.Controls.Add(text)
        window.Controls.Add(subject)
        window.Controls.Add(header)
        ' The window's task panes (an appointment's pane of the add-in).
        window.Controls.Add(New TaskPaneArea(_host, Function(pane) pane.Window Is inspector))
        Dim ribbonId As String = If(appointment, "Microsoft.Outlook.Appointment", If(compose, "Microsoft.Outlook.Mail.Compose", If(TypeOf item Is Microsoft.Office.Interop.Outlook.PostItem, "Microsoft.Outlook.Post.Read", "Microsoft.Outlook.Mail.Read")))
        If _host.Ribbon.GetCustomUI(ribbonId) IsNot Nothing Then window.Controls.Add(New RibbonView(_host, ribbonId, inspector))
        ' A new mail is sent, an appointment saved and closed.
        If compose OrElse appointment Then
            Dim done As New Button With {.Text = If(appointment, "Save && Close", "Send"), .Dock = DockStyle.Bottom}
            AddHandler done.Click, Sub()
                                       If appointment Then item.Location = header.Text Else item.To = header.Text
                                       item.Subject = subject.Text
                                       item.Body = text.Text
                                       If appointment Then item.Save() Else item.Send()
                                       window.Close()
                                   End Sub
            window.Controls.Add(done)
        End If
        AddHandler window.Activated, Sub() DirectCast(inspector, Microsoft.Office.Interop.Outlook._Inspector).Activate()
        AddHandler window.FormClosed, Sub() DirectCast(inspector, Microsoft.Office.Interop.Outlook._Inspector).Close(1)
        window.Show()
    End Sub

End Class

''' <summary>
''' The menus and tool bars of an Outlook before 2010 (command bars): a popup opens its controls, a
''' button calls its Click handlers, a combo box edits its text; captions, visibility and enabled
''' states are read again every second.
''' </summary>
Public Class CommandBarsView
    Inherits Panel

    Private ReadOnly _items As New List(Of KeyValuePair(Of CommandBarControlClass, ToolStripItem))
    Private WithEvents _refresh As New Timer With {.Interval = 1000, .Enabled = True}

    Public Sub New(ByVal bars As CommandBars)
        Dock = DockStyle.Top
        AutoSize = True
        For Each bar As CommandBarClass In bars
            Dim strip As ToolStrip = If(bar Is bars.ActiveMenuBar, New MenuStrip(), New ToolStrip())
            strip.Dock = DockStyle.Top
            For Each control As CommandBarControlClass In bar.Controls
                strip.Items.Add(Item(control))
            Next
            Controls.Add(strip)
        Next
        Refresh()
    End Sub

    Private Function Item(ByVal control As CommandBarControlClass) As ToolStripItem
        Dim shown As ToolStripItem
        If TypeOf control Is CommandBarPopupClass Then
            Dim menu As New ToolStripMenuItem()
            For Each child As CommandBarControlClass In DirectCast(control, CommandBarPopupClass).Controls
                menu.DropDownItems.Add(Item(child))
            Next
            shown = menu
        ElseIf TypeOf control Is CommandBarComboBoxClass Then
            Dim box As New ToolStripTextBox()
            AddHandler box.TextChanged, Sub() DirectCast(control, CommandBarComboBoxClass).Text = box.Text
            shown = box
        Else
            shown = New ToolStripMenuItem()
            AddHandler shown.Click, Sub() DirectCast(control, CommandBarButtonClass).Execute()
        End If
        _items.Add(New KeyValuePair(Of CommandBarControlClass, ToolStripItem)(control, shown))
        Return shown
    End Function

    Private Overloads Sub Refresh()
        For Each pair In _items
            If Not TypeOf pair.Value Is ToolStripTextBox Then pair.Value.Text = If(pair.Key.Caption, pair.Key.Tag)
            pair.Value.Visible = pair.Key.Visible
            pair.Value.Enabled = pair.Key.Enabled
        Next
    End Sub

    Private Sub _refresh_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _refresh.Tick
        Refresh()
    End Sub

End Class
