' Drives the task pane manager of the add-in, started once per process through
' PowerPointTests.Host, and the forms reached from it: plug-in navigation, the home page's links,
' the office settings with their sign-in history, and plug-in registration. Forms are opened
' directly or from the pane's toolbar and filled by finding controls by name. They are then closed
' through Click or Press, so that no modal window stalls a test. The tests change state that
' outlasts them, such as home links, registered plug-ins, the settings file and the signed-in
' context. Several put part of it back at the end, by returning the pane to home, rewriting the
' settings or reloading AvailablePlugIns.
Imports System.Collections
Imports System.Windows.Forms
Imports BrimeDor.Office
Imports BrimeDor.Office.Common
Imports ApplicationContext = BrimeDor.Office.Client.ApplicationContext
Imports BrimeDor.Office.PlugInModel
Imports BrimeDor.Office.PowerPoint

''' <summary>001's task pane in PowerPoint's add-in (started in the host's life cycle): navigation, home, registration.</summary>
Public Class TaskPaneTests
    Inherits StandInTests

    ''' <summary>
    ''' Reading PowerPointTests.Host starts the add-in once per process before the helper asks for
    ''' the pane manager; the value itself is not used.
    ''' </summary>
    Private Shared Function Pane() As CalvetroTaskPaneManager
        Dim start = PowerPointTests.Host
        Return New PowerPointUIHelper().GetCalvetroTaskPaneManager()
    End Function

    <Fact>
    Public Sub NavigatesToAPlugInByLongNameAndBack()
        Dim manager As CalvetroTaskPaneManager = Pane()
        ' The pane starts on Home, and the tests that leave it elsewhere return it there.
        Assert.IsType(Of Home)(manager.CurrentLoadedPlugIn)
        ' The plug-in is named by its full name; its parameters are passed as key and value pairs
        ' in a SortedList.
        manager.NavigateTo("BrimeDor.Office.PlugIns.WebBrowser", New SortedList From {{"Action", "LaunchHelp"}, {"Parameter2", "MSPowerPoint"}})
        Assert.Equal("WebBrowser", DirectCast(manager.CurrentLoadedPlugIn, PlugInBase).Name)
        ' Back is found by name on the pane's toolbar and returns to the plug-in shown before,
        ' which is Home.
        Dim back = DirectCast(manager.Controls.Find("ETPToolStrip", True).Single(), ToolStrip).Items("TSBtnBack")
        back.PerformClick()
        Assert.IsType(Of Home)(manager.CurrentLoadedPlugIn)
    End Sub

    <Fact>
    Public Sub AHomeLinkSavedInCustomizeHomeIsShownByHome()
        Dim manager As CalvetroTaskPaneManager = Pane()
        Dim wrapper As OfficeWrapper = New PowerPointUIHelper().GetOfficeWrapper()
        Using customize As New CustomizeHome(manager, wrapper)
            customize.Show()
            Dim lists = customize.Controls.Find("Panel1", True).Single().Controls.OfType(Of ListBox)().ToList()
            ' The first list holds the plug-ins that can be added; picking WebBrowser by its text
            ' keeps the test independent of the list's order.
            lists(0).SelectedIndex = lists(0).Items.Cast(Of ListBoxImageKeyValueItem)().ToList().FindIndex(Function(i) i.Text = "WebBrowser")
            ' btnAdd moves the selection into the home list and btnOk saves it; the Using block
            ' then disposes the form.
            Click(customize, "btnAdd")
            Click(customize, "btnOk")
        End Using
        ' A new Home on the same wrapper reads the saved links, so the link it shows proves the
        ' save outlived the dialog.
        Dim shown As New Home With {.OfficeWrapper = wrapper}
        shown.Start()
        Dim link As LinkLabelAction = shown.Controls.Find("pnlHome", True).Single().Controls.OfType(Of LinkLabelAction)().Single()
        Assert.Equal("WebBrowser", link.Text)
        Dim target As String = Nothing
        AddHandler shown.EventNavigateTo, Sub(name, parameters) target = name
        ' OnClick is protected, so it is invoked by reflection to raise Click as a user would; the
        ' handler above records the name it navigates to.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {EventArgs.Empty})
        Assert.Equal("BrimeDor.Office.PlugIns.WebBrowser", target)

        ' A caption edited alone is saved too (here from the pane, while it shows home).
        Dim toolbar = DirectCast(manager.Controls.Find("ETPToolStrip", True).Single(), ToolStrip)
        toolbar.Items("TSBtnHome").PerformClick()
        Press(Of CustomizeHome)(Sub() toolbar.Items("TSBtnHomeCustomize").PerformClick(), "btnOk",
                                Sub(customize)
                                    ' The second list is the home list; index 0 is the link added
                                    ' above, the only one that Home showed.
                                    customize.Controls.Find("Panel1", True).Single().Controls.OfType(Of ListBox)().ToList()(1).SelectedIndex = 0
                                    Dim caption As Control = customize.Controls.Find("txtCaption", True).Single()
                                    caption.Text = "Help pages"
                                    ' No real focus change happens here, so OnLostFocus is raised
                                    ' by reflection; the edited caption is taken over on that
                                    ' event.
                                    GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(caption, {EventArgs.Empty})
                                End Sub)
        ' Another new Home shows whether the edited caption was saved.
        shown = New Home With {.OfficeWrapper = wrapper}
        shown.Start()
        Assert.Equal("Help pages", shown.Controls.Find("pnlHome", True).Single().Controls.OfType(Of LinkLabelAction)().Single().Text)
        ' The pane's home, shown again, opens the link's page once.
        Dim loaded As Integer = manager.LoadedPlugIns.Count
        ' The link comes from the pane's own Home rather than a new one, so the click goes through
        ' the manager's navigation.
        link = DirectCast(manager.CurrentLoadedPlugIn, Home).Controls.Find("pnlHome", True).Single().Controls.OfType(Of LinkLabelAction)().Single()
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {EventArgs.Empty})
        ' The click loads the linked plug-in once, adding exactly one entry.
        Assert.Equal(loaded + 1, manager.LoadedPlugIns.Count)
        ' The pane goes back to home for the tests that follow.
        toolbar.Items("TSBtnHome").PerformClick()
    End Sub

    <Fact>
    Public Sub TheOfficeSettingsListTheWebSitesSignedInToAndKeepTheOneChosen()
        Dim manager As CalvetroTaskPaneManager = Pane()
        ' The same server under a second address, so the site history gets two distinct entries.
        Dim other As String = Server.BaseUrl.Replace("127.0.0.1", "localhost")
        OfficeCore.Setting.LastUsedWebsite = other
        ' Hosted, with no web site yet, the sign-in dialog asks for the address; the profile that Remember me keeps signs in at the next start.
        WriteSettings("OA_DefaultWebSite", "", "OA_HostedEnvironment", "True")
        OfficeCore.Setting.Load(Personalization.GetUserSettingsFrom.File, True)
        ' Deleting the server profiles file drops remembered sign-ins, so the dialog has to ask
        ' for the address.
        File.Delete(Path.Combine(ClientDataFolder, "BrimeDor.Office.ServerProfiles.db"))
        ' A fresh context has no signed-in user, so DoLogIn shows the sign-in dialog.
        Client.ApplicationRuntime.CreateCurrentContext(Of Client.OfficeApplicationContext)()
        ' Press waits for the sign-in form, fills it, clicks OK, and fails if the form stays open;
        ' DoLogIn must return True.
        Press(Of CalvetroLogin)(Sub() Assert.True(OfficeCore.DoLogIn()), "OK", Sub(login)
                                                                              login.Controls.Find("ServerTextBox", True).Single().Text = Server.BaseUrl
                                                                              login.Controls.Find("UsernameTextBox", True).Single().Text = "jdoe"
                                                                              login.Controls.Find("PasswordTextBox", True).Single().Text = "secret"
                                                                              DirectCast(login.Controls.Find("SavePasswordCheckBox", True).Single(), CheckBox).Checked = True
                                                                          End Sub)
        ' Sign-in in a fresh context is silent, so it depends on the profile kept because
        ' SavePasswordCheckBox was checked.
        Client.ApplicationRuntime.CreateCurrentContext(Of Client.OfficeApplicationContext)()
        Assert.True(OfficeCore.DoLogIn(LoginMode.LoginInSilent))
        ' The default settings, pointed at the server, are restored so that later tests don't run
        ' hosted with no web site.
        WriteSettings()
        OfficeCore.Setting.Load(Personalization.GetUserSettingsFrom.File, True)
        Using settings As New CalvetroOfficeSettings(New PowerPointUIHelper().GetOfficeWrapper())
            settings.Show()
            Dim location As ComboBox = settings.Controls.Find("cboServiceLocation", True).Single()
            ' The history keeps the order in which the sites were first used, which other tests' sign-ins decide.
            Assert.Equal({ApplicationContext.Current.ServerUrl, other}.OrderBy(Function(site) site), location.Items.Cast(Of String)().OrderBy(Function(site) site))
            ' The combo box shows the current server as the chosen site.
            Assert.Equal(ApplicationContext.Current.ServerUrl, location.Text)
            DirectCast(settings.Controls.Find("chkAlwaysShowCalvetroTaskPane", True).Single(), CheckBox).Checked = True
            Click(settings, "btnOk")
        End Using
        ' OK stores the chosen site as LastUsedWebsite, replacing the second address set at the
        ' start.
        Assert.Equal(ApplicationContext.Current.ServerUrl, OfficeCore.Setting.LastUsedWebsite)
        Assert.True(OfficeCore.Setting.AlwaysShowCalvetroTaskPane)
    End Sub

    <Fact>
    Public Sub APlugInRemovedInRegistrationIsOfferedOnlyAfterRecreation()
        Dim manager As CalvetroTaskPaneManager = Pane()
        Dim wrapper As OfficeWrapper = New PowerPointUIHelper().GetOfficeWrapper()
        Using registration As New PlugInsRegistration(wrapper, manager)
            ' Plug-ins are registered before the form is shown; the recreate pass further down
            ' skips this call.
            registration.ManualyRegisterPlugIns()
            registration.Show()
            Dim list As ExListBox = registration.Controls.Find("Panel1", True).Single().Controls.OfType(Of ExListBox)().Single()
            ' WebBrowser is selected by its name, so the test doesn't depend on the list's order.
            list.SetSelected(list.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = "BrimeDor.Office.PlugIns.WebBrowser"), True)
            Click(registration, "btnRemove")
            Click(registration, "btnOk")
        End Using
        ' A new PlugInManager reads the registration again, so this checks what was saved, not the
        ' open dialog.
        Assert.False(New PlugInManager(wrapper).Contains("BrimeDor.Office.PlugIns.WebBrowser"))
        ' One selected and then removed in the same dialog is not added.
        manager.AvailablePlugIns = New PlugInManager(wrapper)
        Using registration As New PlugInsRegistration(wrapper, manager)
            registration.ManualyRegisterPlugIns()
            registration.Show()
            ' The file dialog that btnSelect opens is modal and blocks Click, so a timer finds it
            ' by its title, types the plug-in library's path into the editable combo box and
            ' presses Open. The timer stops itself first, so it acts only once.
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = "Select PlugIns to register")
                                       If dialog Is Nothing Then Return
                                       timer.Stop()
                                       dialog.Controls.OfType(Of ComboBox)().Single(Function(box) box.DropDownStyle <> ComboBoxStyle.DropDownList).Text = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BrimeDor.Office.PlugIns.dll")
                                       dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Open").PerformClick()
                                   End Sub
            timer.Start()
            Click(registration, "btnSelect")
            Dim list As ExListBox = registration.Controls.Find("Panel1", True).Single().Controls.OfType(Of ExListBox)().Single()
            ' Here the list items are matched by IndexOf, so WebBrowser has to be present again
            ' after being picked from the library.
            list.SetSelected(list.Items.Cast(Of Object)().ToList().IndexOf("BrimeDor.Office.PlugIns.WebBrowser"), True)
            Click(registration, "btnRemove")
            Click(registration, "btnOk")
        End Using
        ' A plug-in added and removed in the same dialog is still not registered.
        Assert.False(New PlugInManager(wrapper).Contains("BrimeDor.Office.PlugIns.WebBrowser"))
        Using registration As New PlugInsRegistration(wrapper, manager)
            registration.Show()
            ' Recreate restores the registration, WebBrowser included.
            Click(registration, "btnRecreate")
        End Using
        Assert.True(New PlugInManager(wrapper).Contains("BrimeDor.Office.PlugIns.WebBrowser"))
        ' The pane's list is reloaded so that later tests see WebBrowser again.
        manager.AvailablePlugIns = New PlugInManager(wrapper)
    End Sub

End Class
