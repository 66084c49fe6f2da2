Imports System.Net
Imports System.Xml.Linq
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports BrimeDor.Office.Server

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What every test shares: a private home for the per-user data folders, and one server
''' stand-in on a free port with its own data folder.
''' </summary>
Public Module StandIns

    Public ReadOnly Home As String = MakeHome()
    Private _server As DocumentServer

    Private Function MakeHome() As String
        ' A second application domain of the run (Outlook 2007 in OutlookTests) keeps the first one's home.
        If Environment.GetEnvironmentVariable("BRIMEDOR_TESTS_HOME") IsNot Nothing Then Return Environment.GetEnvironmentVariable("BRIMEDOR_TESTS_HOME")
        Dim folder As String = Path.Combine(Path.GetTempPath(), "brimedor-tests-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("BRIMEDOR_TESTS_HOME", folder)
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(folder, "local"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(folder, "config"))
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
        Return folder
    End Function

    Public ReadOnly Property Server As DocumentServer
        Get
            If _server Is Nothing Then
                _server = New DocumentServer(FreePort(), Path.Combine(Home, "server"))
                _server.Start()
            End If
            Return _server
        End Get
    End Property

    Public Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Return port
    End Function

    ''' <summary>The client's data folder, as 001, 006 and 008 name it.</summary>
    Public ReadOnly Property ClientDataFolder As String
        Get
            Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Calvetro Synergy Enterprise", "Client")
            Directory.CreateDirectory(folder)
            Return folder
        End Get
    End Property

    ''' <summary>Signs in and starts the add-in of the application (PowerPoint, Excel, Word) in the host.</summary>
    Public Function StartAddIn(ByVal application As String) As BrimeDor.Office.Host.AddInHost
        CoreTests.SignIn()
        WriteSettings("OA_ClientPreRequisites", "1")
        BrimeDor.Office.OfficeCore.Setting.Load(BrimeDor.Office.Personalization.GetUserSettingsFrom.Smart, True)
        Return New BrimeDor.Office.Host.AddInHost(application)
    End Function

    ''' <summary>
    ''' Writes BrimeDor.Office.Settings.xml in the client's data folder: the shipped default file,
    ''' pointed at the server stand-in, with the given name/value pairs set.
    ''' </summary>
    Public Sub WriteSettings(ByVal ParamArray settings As String())
        Dim doc = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BrimeDor.Office.Settings.xml"))
        Dim values As New List(Of String) From {"OA_DefaultWebSite", Server.BaseUrl}
        values.AddRange(settings)
        For i As Integer = 0 To values.Count - 1 Step 2
            Dim name As String = values(i)
            Dim setting = doc.Root.Elements("sd").FirstOrDefault(Function(sd) sd.@n = name)
            If setting Is Nothing Then
                setting = New XElement(doc.Root.Elements("sd").First())
                setting.@n = name
                doc.Root.Add(setting)
            End If
            setting.Element("v").Value = values(i + 1)
        Next
        doc.Save(Path.Combine(ClientDataFolder, "BrimeDor.Office.Settings.xml"))
    End Sub

    ''' <summary>The item of the host's ribbon, on any of its tabs, with the label.</summary>
    Public Function RibbonItem(ByVal host As BrimeDor.Office.Host.AddInHost, ByVal label As String) As ToolStripItem
        Return New BrimeDor.Office.Host.RibbonView(host).TabPages.Cast(Of TabPage)().SelectMany(Function(page) page.Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem)()).Single(Function(item) item.Text = label)
    End Function

    ''' <summary>Clicks the button of the shown form.</summary>
    Public Sub Click(ByVal form As Control, ByVal button As String)
        ' The form's own button before one of a form it embeds.
        Dim own As Control() = form.Controls.Find(button, False)
        DirectCast(If(own.Length = 1, own, form.Controls.Find(button, True)).Single(), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs action; in the first window of type T that it shows, once the window has loaded, prepare (if any)
    ''' is done and the button clicked. The dialogs that the click shows are answered with answer (if any).
    ''' </summary>
    Public Sub Press(Of T As Form)(ByVal action As Action, ByVal button As String, Optional ByVal prepare As Action(Of T) = Nothing, Optional ByVal answer As DialogResult = DialogResult.None)
        Dim pressed, clicked, stayedOpen As Boolean
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim shown As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   ' A window's Load may let timers run (the save-as form's Freeze does): while
                                   ' its Load is on this tick's stack, the window is still loading.
                                   Dim loading As Boolean = New StackTrace().GetFrames().Any(Function(frame) frame.GetMethod().Name = "OnLoad")
                                   If shown IsNot Nothing AndAlso Not loading AndAlso Not pressed Then
                                       pressed = True
                                       prepare?.Invoke(shown)
                                       If answer = DialogResult.None Then Click(shown, button) Else AnswerDialogs(Sub() Click(shown, button), answer, shown)
                                       clicked = True
                                   ElseIf clicked AndAlso shown IsNot Nothing AndAlso shown.Modal Then
                                       ' The click left the dialog open (it refused): it is cancelled, so the test fails.
                                       stayedOpen = True
                                       shown.DialogResult = DialogResult.Cancel
                                   End If
                               End Sub
        timer.Start()
        action()
        timer.Stop()
        Assert.True(pressed, GetType(T).Name & " was not shown.")
        Assert.False(stayedOpen, GetType(T).Name & " stayed open after " & button & ".")
    End Sub

    ''' <summary>
    ''' Runs action; every dialog that it shows, other than keepOpen, is recorded by caption (and
    ''' a message box's text after a colon) and answered with answer.
    ''' </summary>
    Public Function AnswerDialogs(ByVal action As Action, ByVal answer As DialogResult, Optional ByVal keepOpen As Form = Nothing) As List(Of String)
        Dim captions As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If form.Modal AndAlso form IsNot keepOpen Then
                        Dim text = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(form)
                        captions.Add(form.Text & If(text Is Nothing, "", ": " & CStr(text)))
                        form.DialogResult = answer
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return captions
    End Function

End Module

''' <summary>
''' What every test class inherits: the private home is set up before its first test, so no
''' data folder is looked up in the real one.
''' </summary>
Public MustInherit Class StandInTests
    Protected Sub New()
        Directory.CreateDirectory(Home)
    End Sub
End Class
