' Runs the Outlook add-in through one AddInHost, which the lazy Started field creates on first
' use, so every test shares that host, its main window and its Inbox. Tests call ribbon handlers
' by control id, as the ribbon would, and then check the results in the item's custom properties
' and in records read back through DocumentBusinessLayer. Arrived feeds new mail into the main
' window. WaitUntil pumps window messages while a save completes. Outlook2007 starts a second
' add-in in a separate AppDomain as version "12.0" and returns only strings, so its results can
' cross the domain boundary.
Imports System.Windows.Forms
Imports BrimeDor.Office
Imports BrimeDor.Office.Host
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports OutlookInterop = Microsoft.Office.Interop.Outlook

''' <summary>004 in the host's life cycle (stubs/OfficeHost without its window), against the server stand-in.</summary>
Public Class OutlookTests
    Inherits StandInTests

    ''' <summary>The add-in may start once a process, as in Outlook.</summary>
    Private Shared ReadOnly Started As New Lazy(Of AddInHost)(Function()
                                                                 ' The first test that reads Host runs this code;
                                                                 ' later tests get the same instance and whatever
                                                                 ' state earlier tests left in it.
                                                                 Dim outlook As AddInHost = StartAddIn("Outlook")
                                                                 ' Outlook loads the main window's ribbon (its onLoad).
                                                                 Dim ribbon As New RibbonView(outlook)
                                                                 Return outlook
                                                             End Function)

    ''' <summary>
    ''' Tests reach the add-in only through this property, so the order in which they run can affect
    ''' what each one finds.
    ''' </summary>
    Private Shared ReadOnly Property Host As AddInHost
        Get
            Return Started.Value
        End Get
    End Property

    Private Shared ReadOnly Property Explorer As OutlookInterop.StandIn.Explorer
        Get
            ' DirectCast throws InvalidCastException if the active explorer is not of this type;
            ' the cast exposes the Select and CurrentView members that the tests use.
            Return DirectCast(Host.Application.ActiveExplorer(), OutlookInterop.StandIn.Explorer)
        End Get
    End Property

    ''' <summary>A mail from the sender arrives in the Inbox, which the main window, the active one, shows.</summary>
    Private Shared Function Arrived(ByVal from As String, ByVal subject As String, ByVal body As String) As OutlookInterop.MailItem
        Dim application As OutlookInterop.ApplicationClass = Host.Application
        ' The explorer is activated and pointed at the Inbox before Receive, so the returned mail
        ' sits in the folder that the callers then select from.
        Explorer.Activate()
        Explorer.CurrentFolder = application.GetDefaultFolder(OutlookInterop.OlDefaultFolders.olFolderInbox)
        Return application.Receive(from, subject, body)
    End Function

    <Fact>
    Public Sub StartsWithTheRibbonThatItsCallbacksDescribe()
        ' Elements without an id attribute yield Nothing from e.@id; Contains simply never matches
        ' them.
        Dim ids = XElement.Parse(Host.RibbonXml).Descendants().Select(Function(e) e.@id).ToList()
        Assert.Contains("GALNENIXMailSaveRibbon_btn", ids)
        Assert.Contains("GALNENIXSearchBox", ids)
        Assert.Equal("Save as", Host.Callback("GetLabel", "GALNENIXMailSaveAsRibbon"))
        ' GetCustomUI with the read-mail ribbon id returns the XML for a mail window, which is
        ' separate from the main window's ribbon checked above.
        Assert.Contains("MailSaveRibbonSplitButton_btn", Host.Ribbon.GetCustomUI("Microsoft.Outlook.Mail.Read"))
    End Sub

    ''' <summary>A sign-in that the user makes (here once the session has ended) refreshes the ribbon, as Refresh does, so the galleries of the menu preferences that it reads show.</summary>
    <Fact>
    Public Sub ASignInRefreshesTheRibbon()
        ' The item is hidden first, so the final assertion proves that the sign-in made it
        ' available again rather than that it was never hidden.
        Dim myWork As ToolStripItem = RibbonItem(Host, "My Work")
        myWork.Available = False
        ' Ending the session forces DoLogIn to perform a real sign-in instead of reusing the
        ' current one.
        Client.ApplicationContext.Current.ClearSession()
        ' Save and the other actions sign in so (here with the profile that the first sign-in stored).
        Assert.True(OfficeCore.DoLogIn())
        Assert.True(myWork.Available)
    End Sub

    <Fact>
    Public Sub QuickSavesTheSelectedMailToTheServer()
        Dim mail As OutlookInterop.MailItem = Arrived("anna@example.com", "Offer 2027", "Please find our offer.")
        Explorer.Select(mail)
        ' The Inbox's table view has the Saved column.
        Dim columns As OutlookInterop.TableView = Explorer.CurrentView
        Assert.Contains("Saved", columns.ViewFields.Cast(Of OutlookInterop.ViewField)().Select(Function(field) field.ColumnFormat.Label))
        ' For an unsaved selected mail, Save is enabled and View is disabled; after the save, the
        ' same checks expect the reverse.
        Assert.True(CBool(Host.Callback("GetEnabled", "GALNENIXMailSaveRibbon")))
        Assert.False(CBool(Host.Callback("GetEnabled", "GALNENIXMailViewRibbon")))

        Host.Callback("GALNENIXMailSaveRibbon_btn_Click", "GALNENIXMailSaveRibbon_btn")

        ' HID holds the document number that the save stored on the mail; the server record is
        ' fetched with it.
        Dim properties As New ItemCustomProperties(mail)
        Assert.True(CBool(properties(DocumentCustomProperties.SavedToSynergy)))
        Dim saved = DocumentBusinessLayer.RetrieveDocumentByDocumentNumberWithBody(CInt(properties(DocumentCustomProperties.HID)))
        Assert.Equal("Offer 2027", saved.Subject)
        Assert.Equal("anna@example.com", saved.MailFrom)
        ' Every file under the server's binaries folder is searched, so the check passes whatever
        ' name and subfolder the stored body was given.
        Assert.True(Directory.GetFiles(Path.Combine(Home, "server", "binaries"), "*", SearchOption.AllDirectories).Any(Function(binary) File.ReadAllText(binary).Contains("Please find our offer.")))
        ' The mail is selected again so that the enable state is evaluated for the now-saved item.
        Explorer.Select(mail)
        Assert.False(CBool(Host.Callback("GetEnabled", "GALNENIXMailSaveRibbon")))
        Assert.True(CBool(Host.Callback("GetEnabled", "GALNENIXMailViewRibbon")))

        ' View opens the saved mail's portal page.
        Dim portal As String = PowerPointTests.Watch(Of Controls.BrowserForm)(Sub() Host.Callback("GALNENIXMailViewRibbon_Click", "GALNENIXMailViewRibbon"), Function(browser) browser.WebBrowser.Url.ToString())
        Assert.Contains("/docs/DocView.aspx?", portal)
        Assert.Contains(saved.ID.ToString(), portal)

        ' Assert.Null passes only if Delete removed the property entirely; an empty value left
        ' behind would fail it.
        properties.Delete(DocumentCustomProperties.SavedToSynergy)
        Assert.Null(properties(DocumentCustomProperties.SavedToSynergy))
    End Sub

    <Fact>
    Public Sub SaveAsKeepsTheSendersAccountAndTheChosenType()
        Dim mail As OutlookInterop.MailItem = Arrived("maria.vos@acme.example", "Order 55", "Please send 5 units.")
        Explorer.Select(mail)
        ' The save-as form opened by the callback has its auto-map box cleared and its Type field
        ' filled before btnSave is pressed.
        Press(Of SaveAsDocument)(Sub() Host.Callback("GALNENIXMailSaveAsRibbon_Click", "GALNENIXMailSaveAsRibbon"), "btnSave",
                                 Sub(form)
                                     ' Find with True searches nested controls, and Single throws
                                     ' if no control or several controls match, so a renamed
                                     ' control fails here.
                                     DirectCast(form.Controls.Find("checkFieldAutoMap", True).Single(), Controls.CheckFieldControl).Checked = False
                                     form.Controls.Find("Type", True).OfType(Of Controls.BrowserFieldControl)().Single().SetBrowseFieldValues("3")
                                 End Sub)
        Dim properties As New ItemCustomProperties(mail)
        Dim saved = DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(CInt(properties(DocumentCustomProperties.HID)))
        ' Comparing a tuple checks the account and the type together and reports both if either
        ' differs.
        Assert.Equal(("ACME", "E-mail"), (saved.AccountCode, saved.TypeDescription))
    End Sub

    <Fact>
    Public Sub DownloadContactsShowsItsFormInTheTaskPaneAtItsWidth()
        Host.Callback("GALNENIXActionsGroupDownloadContact_Click", "GALNENIXActionsGroupDownloadContact")
        ' Single throws if no pane or more than one pane has this title, so repeated clicks must
        ' not add a second pane.
        Dim pane = Host.Factory.CustomTaskPanes.Single(Function(p) p.Title = "Calvetro Task Pane")
        Assert.True(pane.Visible)
        ' The pane's width is compared with the designed width of a freshly created form, so the
        ' form fits without being clipped.
        Assert.True(pane.Width >= New BrimeDor.Office.PlugIns.DownloadContactForm().Width)
    End Sub

    <Fact>
    Public Sub SavesTheMailOfAnOpenMailWindow()
        Dim mail As OutlookInterop.MailItem = Arrived("bob@example.org", "Invoice 43", "Due in 30 days.")
        ' Display opens an inspector, which becomes the active one; CallbackIn directs the calls
        ' to that window's ribbon instead of the main window's.
        mail.Display()
        Dim window As OutlookInterop.Inspector = Host.Application.ActiveInspector()
        Assert.True(CBool(Host.CallbackIn(window, "GetEnabled", "MailSaveRibbonSplitButton")))

        Host.CallbackIn(window, "MailSaveRibbonSplitButton_btn_Click", "MailSaveRibbonSplitButton_btn")

        Assert.True(Outlook.OutlookUIHelper.IsSavedToServer(mail))
        Assert.True(CBool(Host.CallbackIn(window, "GetEnabled", "MailViewRibbonToggleButton")))
        ' The cast to _Inspector selects the Close method rather than the Close event, and 1 is
        ' olDiscard, which closes the window without saving.
        DirectCast(window, OutlookInterop._Inspector).Close(1)
    End Sub

    ''' <summary>Waits, letting the window's events run, until done says so (at most a minute).</summary>
    Private Shared Sub WaitUntil(ByVal done As Func(Of Boolean), ByVal what As String)
        ' The deadline is fixed once, so each check in the loop costs at most about 100 ms plus
        ' the time done takes to run.
        Dim timeout As Date = Date.Now.AddMinutes(1)
        While Not done() AndAlso Date.Now < timeout
            ' DoEvents runs queued window messages and their handlers on this thread, so work
            ' posted to the UI can finish while the test waits.
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(100)
        End While
        ' The condition is checked once more after the loop, so a save that finishes right at the
        ' deadline still passes; what names the wait that timed out.
        Assert.True(done(), what)
    End Sub

    <Fact>
    Public Sub FolderAutoSaveSavesEachMailMovedIntoTheFolderAndDisablesAFolderThatFails()
        CoreTests.SignIn()
        Dim application As OutlookInterop.ApplicationClass = Host.Application
        Dim inbox As OutlookInterop.MAPIFolder = application.GetDefaultFolder(OutlookInterop.OlDefaultFolders.olFolderInbox)
        Dim projects As OutlookInterop.MAPIFolder = inbox.Folders.Add("Projects")
        ' The folder's autosave settings as its context menu's dialog stores them: the type of incoming e-mail.
        Press(Of Outlook.frmFolderSetting)(Sub() Host.CallbackIn(projects, "FolderSetting_Click", "FolderSetting"), "btnSave")
        ' Folder settings are keyed by the folder's EntryID, so each folder keeps its own saved
        ' type.
        Assert.Equal(1, Outlook.FolderManager.Instance.Setting.Data(projects.EntryID).Data.Type)

        Dim delivery As OutlookInterop.MailItem = application.Receive("karel.bakker@acme.example", "Delivery 12", "Twelve units delivered.")
        ' Moving the mail into the folder starts the autosave; it completes later, which is why
        ' WaitUntil follows.
        delivery.Move(projects)
        WaitUntil(Function() Outlook.OutlookUIHelper.IsSavedToServer(delivery), "the mail moved into Projects is saved")
        Dim deliveryProperties As New ItemCustomProperties(delivery)
        Dim saved = DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(CInt(deliveryProperties(DocumentCustomProperties.HID)))
        Assert.Equal("Delivery 12", saved.Subject)
        ' After a restart the stored settings are read again, and can still be changed.
        Outlook.FolderManager.Instance.LoadSettingList()
        Press(Of Outlook.frmFolderSetting)(Sub() Host.CallbackIn(projects, "FolderSetting_Click", "FolderSetting"), "btnSave", Sub(dialog) DirectCast(dialog.Controls.Find("checkFieldSaveMails", True).Single(), CheckBox).Checked = False)
        Assert.False(Outlook.FolderManager.Instance.Setting(projects.EntryID))

        ' A folder whose save settings are lost: its mail is not saved, the folder is set off and a note posted.
        Dim archive As OutlookInterop.MAPIFolder = inbox.Folders.Add("Archive {2019}")
        ' The folder is switched on directly, without the settings dialog, so it has no stored
        ' type data; AttachFolderWrapper then watches it for moved mail.
        Outlook.FolderManager.Instance.Setting(archive.EntryID) = True
        Outlook.FolderManager.Instance.AttachFolderWrapper(archive)
        application.Receive("bob@example.org", "Old invoice", "Paid.").Move(archive)
        ' The note is posted after the folder is set off.
        WaitUntil(Function() inbox.Items.Cast(Of Object)().Any(Function(item) TypeOf item Is OutlookInterop.PostItem AndAlso item.MessageClass = "IPM.Sharing"), "the note is posted")
        Assert.False(Outlook.FolderManager.Instance.Setting(archive.EntryID))
        ' Single also asserts that exactly one such note was posted.
        Assert.Contains("Archive {2019}", inbox.Items.OfType(Of OutlookInterop.PostItem)().Single(Function(item) item.MessageClass = "IPM.Sharing").HTMLBody)
    End Sub

    <Fact>
    Public Sub AChangedWebAddressLeavesTheMainWindowUsable()
        ' A visible form titled "Outlook" plays the main window, so the test can see whether the
        ' dialog leaves its owner disabled; Finally closes it even if an assertion fails.
        Dim main As New Form With {.Text = "Outlook"}
        main.Show()
        Try
            ' The address is set to the server's own base URL, so tests that run afterwards still
            ' reach the same server.
            Press(Of Outlook.SynergyWebAddress)(Sub() Host.Callback("GALNENIXActionsGroupOptionsWebsite_Click", "GALNENIXActionsGroupOptionsWebsite"), "btnOK",
                                                Sub(dialog) dialog.Controls.Find("txtSynergyUrl", True).Single().Text = Server.BaseUrl, DialogResult.OK)
            Assert.True(main.Enabled)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AMailSentWithSaveAtSendIsSavedToTheServer()
        Dim application As OutlookInterop.ApplicationClass = Host.Application
        Dim quote As OutlookInterop.MailItem = application.CreateItem(OutlookInterop.OlItemType.olMailItem)
        quote.To = "maria.vos@acme.example"
        quote.Subject = "Quote 2027-3"
        quote.Body = "Our quote for 7 units."
        quote.Display()
        ' The final True is the pressed state that a ribbon toggleButton passes to its onAction
        ' handler, which switches save-at-send on for this mail.
        Host.CallbackIn(application.ActiveInspector(), "NewMailSaveOnSendRibbonToggleButton_Click", "NewMailSaveOnSendRibbonToggleButton", True)

        ' The cast to _MailItem selects the Send method rather than the Send event; sending opens
        ' the save-as form, whose btnSave is pressed.
        Press(Of SaveAsDocument)(Sub() DirectCast(quote, OutlookInterop._MailItem).Send(), "btnSave")

        Assert.True(quote.Sent)
        Dim quoteProperties As New ItemCustomProperties(quote)
        Dim saved = DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(CInt(quoteProperties(DocumentCustomProperties.HID)))
        Assert.Equal("Quote 2027-3", saved.Subject)
        ' No account was chosen on the form, so the expected account comes from the recipient's
        ' address.
        Assert.Equal("ACME", saved.AccountCode)
    End Sub

    <Fact>
    Public Sub AnAppointmentKeepsTheAccountChosenInItsPane()
        Dim application As OutlookInterop.ApplicationClass = Host.Application
        Dim visit As OutlookInterop.AppointmentItem = application.CreateItem(OutlookInterop.OlItemType.olAppointmentItem)
        visit.Subject = "Visit Acme"
        visit.Display()
        ' Panes from earlier tests remain on the shared host, so the last pane bound to the active
        ' inspector is taken; Last throws if there is none.
        Dim pane = Host.Factory.CustomTaskPanes.Last(Function(shown) shown.Window Is application.ActiveInspector())
        DirectCast(pane.Control.Controls("bfAccount"), Controls.BrowserFieldControl).SetBrowseFieldValues("ACME", "Acme Corporation", "3f2b8c1a-5d4e-4f60-9a7b-1c2d3e4f5a01")

        ' Saving writes the pane's chosen account into the appointment's user properties.
        visit.Save()

        Assert.Equal("ACME", visit.UserProperties("AGMAccountCode").Value)
        Assert.Equal("Acme Corporation", visit.UserProperties("AGMAccountName").Value)
        ' The window is closed and the appointment displayed again, so the new pane must read the
        ' account back from the item.
        DirectCast(application.ActiveInspector(), OutlookInterop._Inspector).Close(1)
        visit.Display()
        Dim again = Host.Factory.CustomTaskPanes.Last(Function(shown) shown.Window Is application.ActiveInspector())
        Assert.Equal("ACME", again.Control.Controls("bfAccount").Text)
    End Sub

    ''' <summary>The address the main window's folder web view shows.</summary>
    Private Shared ReadOnly Property Shown As String
        Get
            ' Each gallery, search and Back check reads the page as the current folder's
            ' WebViewURL.
            Return Explorer.CurrentFolder.WebViewURL
        End Get
    End Property

    <Fact>
    Public Sub GalleriesAndSearchShowTheirPortalPagesInTheSynergyFolder()
        ' My work: the user's buttons (homepage, explorer, calendar, workflow, me), then the lists.
        Assert.Equal(8, Host.Callback("GetItemCount", "GALNENIXMyWorkRibbon"))
        ' Gallery indexes count from zero, so index 4 is the fifth entry: Me, after homepage,
        ' explorer, calendar and workflow.
        Assert.Equal("Me", Host.Callback("GetItemLabel", "GALNENIXMyWorkRibbon", 4))
        ' The arguments follow the gallery onAction signature: control id, selected item id (empty
        ' here), then the selected index.
        Host.Callback("GALNENIXMyWorkRibbon_Click", "GALNENIXMyWorkRibbon", "", 4)
        Assert.Equal(Server.BaseUrl & "docs/HRMResourceCard.aspx", Shown)
        ' The page is shown in the add-in's own folder, which becomes the explorer's current
        ' folder.
        Assert.Equal("Synergy", Explorer.CurrentFolder.Name)

        Assert.True(CBool(Host.Callback("GetVisible", "GALNENIXReportsRibbon")))
        Assert.Equal(4, Host.Callback("GetItemCount", "GALNENIXReportsRibbon"))
        Host.Callback("GALNENIXReportsRibbon_Click", "GALNENIXReportsRibbon", "", 1)
        Assert.Equal(Server.BaseUrl & "docs/Menu.aspx?Layout=CRM&LayoutPanel=Report", Shown)

        ' Back returns to the page shown before the report, so navigation keeps a history.
        Host.Callback("GALNENIXNavRibbonBack_Click", "GALNENIXNavRibbonBack")
        Assert.Equal(Server.BaseUrl & "docs/HRMResourceCard.aspx", Shown)

        Assert.Equal(3, Host.Callback("GetItemCount", "GALNENIXSearchTypeRibbon"))
        Host.Callback("GALNENIXSearchTypeRibbon_Click", "GALNENIXSearchTypeRibbon", "", 1)
        ' The search text is escaped in the address: the space becomes %20.
        Host.Callback("GALNENIXSearchBox_onChange", "GALNENIXSearchBox", "Acme Corporation")
        Assert.Equal(Server.BaseUrl & "docs/CRMAccounts.aspx?SearchText=Acme%20Corporation", Shown)
    End Sub

    ''' <summary>Outlook 2007 in a domain of its own (the add-in starts once a process): its command bars, clicked.</summary>
    <Fact>
    Public Sub BeforeOutlook2010TheMenuIsCommandBarsThatReachTheSamePages()
        ' Marking the prerequisites as done keeps the new domain's add-in from running its setup
        ' wizard before the menu can be read.
        WriteSettings("OA_ClientPreRequisites", "1")
        ' Shared fields such as Started exist once per AppDomain, so a new domain allows a second,
        ' separate start; copying the setup information lets it load the same assemblies.
        Dim domain As AppDomain = AppDomain.CreateDomain("Outlook 2007", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            ' Outlook2007 inherits MarshalByRefObject, so this returns a proxy and every call on
            ' it runs inside the new domain.
            Dim outlook2007 = DirectCast(domain.CreateInstanceAndUnwrap(GetType(Outlook2007).Assembly.FullName, GetType(Outlook2007).FullName), Outlook2007)
            outlook2007.Start(Server.BaseUrl)
            Assert.Equal({"GALNENIXLoginMenu", "GALNENIXQuickSaveMenu", "GALNENIXSaveAsMenu", "GALNENIXMyWorkMenu", "GALNENIXCreateMenu", "GALNENIXReportsMenu",
                          "GALNENIXDownloadContacts", "GALNENIXPreferencesMenu", "GALNENIXUpdateSettings", "GALNENIXHelp"}, outlook2007.Menu())
            ' Refresh reads the user's menu settings from the server; My work shows their pages.
            outlook2007.Click("GALNENIXUpdateSettings")
            Assert.Equal(Server.BaseUrl & "docs/HRMResourceCard.aspx", outlook2007.Click("GALNENIXMyMe"))
            Assert.Equal(Server.BaseUrl & "docs/Menu.aspx?Layout=CRM&LayoutPanel=Report", outlook2007.Click("GALNENIXReportCustomers"))
            Assert.Equal(Server.BaseUrl & "docs/DocList.aspx?Source=MyDocuments", outlook2007.Click("GALNENIXMyDocuments"))

            ' The user's lower My work preference drops My documents on the server; Refresh hides it.
            Dim profileFile As String = Path.Combine(Home, "server", "profiles", "jdoe.xml")
            Dim profile As XDocument = XDocument.Load(profileFile)
            ' The setting is appended straight to the server's profile file, and the next Refresh
            ' reads it back from the server; afterwards it is removed so later tests see the
            ' original profile.
            profile.Root.Add(<setting SettingGroup="2" Type="0" Name="MenuSearchLinks_MyWorkLower" Value="1,2"/>)
            profile.Save(profileFile)
            outlook2007.Click("GALNENIXUpdateSettings")
            Assert.Equal("hidden", outlook2007.Click("GALNENIXMyDocuments"))
            Assert.Equal(Server.BaseUrl & "docs/CRMAccounts.aspx", outlook2007.Click("GALNENIXMyAccounts"))
            profile.Root.Elements().Last().Remove()
            profile.Save(profileFile)
        Finally
            ' Unloading in Finally discards the second add-in and its domain even when an
            ' assertion fails.
            AppDomain.Unload(domain)
        End Try
    End Sub

End Class

''' <summary>The Outlook add-in started in an Outlook 2007 (stand-in version 12), in the domain this is made in.</summary>
Public Class Outlook2007
    Inherits MarshalByRefObject

    ''' <summary>
    ''' The host lives in, and is used only from, the domain in which this object was created.
    ''' </summary>
    Private _host As AddInHost

    ''' <summary>Signs in to the server, as the user did before, and starts Outlook 2007.</summary>
    Public Sub Start(ByVal server As String)
        ' An application context must exist in this domain before the sign-in, and the sign-in
        ' must precede the AddInHost, which is created last.
        Client.ApplicationRuntime.CreateCurrentContext(Of Client.OfficeApplicationContext)()
        Client.ApplicationContext.Current.AuthenticateUser(server, "jdoe", "secret", False)
        _host = New AddInHost("Outlook", "12.0")
    End Sub

    Private ReadOnly Property Bars As Microsoft.Office.Core.CommandBars
        Get
            Return _host.Application.ActiveExplorer().CommandBars
        End Get
    End Property

    ''' <summary>The tags of the Synergy menu's visible entries.</summary>
    Public Function Menu() As String()
        ' FindControl takes type, id and tag; only the tag is given, and DirectCast requires the
        ' match to be a popup.
        Dim synergy = DirectCast(Bars.FindControl(Nothing, Nothing, "GALNENIXPopupMenu", Nothing), Microsoft.Office.Core.CommandBarPopup)
        ' Hidden entries are filtered out, so a Refresh that hides an entry changes this list.
        Return synergy.Controls.Cast(Of Microsoft.Office.Core.CommandBarControl)().Where(Function(c) c.Visible).Select(Function(c) c.Tag).ToArray()
    End Function

    ''' <summary>Clicks the visible button with the tag; the address the main window then shows ("hidden" when the button is not shown).</summary>
    Public Function Click(ByVal tag As String) As String
        Dim button = DirectCast(Bars.FindControl(Nothing, Nothing, tag, Nothing), Microsoft.Office.Core.CommandBarButtonClass)
        If Not button.Visible Then Return "hidden"
        ' Button clicks may open dialogs; each one is answered OK, and the return value is only a
        ' string, which can cross the domain boundary.
        AnswerDialogs(AddressOf button.Execute, Windows.Forms.DialogResult.OK)
        Return _host.Application.ActiveExplorer().CurrentFolder.WebViewURL
    End Function

End Class
