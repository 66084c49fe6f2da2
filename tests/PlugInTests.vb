' Creates task-pane plug-ins directly through Started, which turns name/value pairs into the
' SortedList that Start reads, sets the container size, starts the plug-in and places it on a
' shown form. Tests that reach the server sign in first. Results are checked in the Office
' application objects the plug-ins write to, in the registration file, or in the addresses the
' plug-ins build.
Imports System.Collections
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports BrimeDor.Office
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.PlugIns
Imports Microsoft.Office.Interop
Imports OutlookInterop = Microsoft.Office.Interop.Outlook
Imports WordInterop = Microsoft.Office.Interop.Word

''' <summary>007: the task-pane plug-ins, against the server and Office stand-ins.</summary>
Public Class PlugInTests
    Inherits StandInTests

    ''' <summary>Starts the plug-in with the parameters in a shown window, as the task pane does.</summary>
    Private Shared Function Started(Of T As {PlugInModel.PlugInBase, New})(ByVal wrapper As OfficeWrapper, ByVal ParamArray parameters As String()) As T
        ' The wrapper is set at construction, before Start runs, so the plug-in can use the Office
        ' application during Start.
        Dim plugIn As New T With {.OfficeWrapper = wrapper}
        Dim list As New SortedList()
        ' Parameters are read in pairs: "Action", "DownloadContacts" becomes one entry with key
        ' Action; SortedList.Add throws on a repeated key.
        For i As Integer = 0 To parameters.Length - 1 Step 2
            list.Add(parameters(i), parameters(i + 1))
        Next
        Dim pane As New Form()
        pane.Show()
        ' The size is set before Start, so the plug-in can lay itself out using these dimensions.
        plugIn.ContainerWidth = 300
        plugIn.ContainerHeight = 500
        plugIn.Start(list)
        pane.Controls.Add(plugIn)
        Return plugIn
    End Function

    <Fact>
    Public Sub DownloadedContactsLandInOutlooksContactsOnce()
        CoreTests.SignIn()
        Dim mailbox As New OutlookInterop.Application()
        Dim plugIn = Started(Of ContactPerson)(New OutlookWrapper(mailbox), "Action", "DownloadContacts")
        Dim find = Function(name As String) plugIn.Controls.Find(name, True).Single()
        DirectCast(find("optMyContacts"), RadioButton).Checked = True
        ' Running the download twice and expecting the same two contacts both times checks that a
        ' second download adds no duplicates.
        For run As Integer = 1 To 2
            AnswerDialogs(Sub() DirectCast(find("btnOk"), Button).PerformClick(), DialogResult.OK)
            Dim contacts = mailbox.GetNamespace("MAPI").GetDefaultFolder(OutlookInterop.OlDefaultFolders.olFolderContacts).Items.Cast(Of OutlookInterop.ContactItem)().ToList()
            ' Names are sorted before comparing, so the order of the folder's items does not
            ' matter.
            Assert.Equal({"Karel Bakker", "Maria Vos"}, contacts.Select(Function(c) c.FullName).OrderBy(Function(n) n))
            Dim maria = contacts.Single(Function(c) c.LastName = "Vos")
            Assert.Equal("maria.vos@acme.example", maria.Email1Address)
            Assert.Equal("+31 30 200 0001", maria.BusinessTelephoneNumber)
            Assert.Equal("Acme Corporation", maria.CompanyName)
        Next
        Assert.Equal("Ready", find("lblAnimation").Text)

        ' The assistant's number is taken out of a clone of the agent's phones; the agent keeps both.
        Dim phones As New VCardPhoneCollection From {New VCardPhone With {.PhoneType = VCardPhoneType.vptVoice}, New VCardPhone With {.PhoneType = VCardPhoneType.vptFax}}
        Assert.Equal(VCardPhoneType.vptVoice, DirectCast(phones.Clone(), VCardPhoneCollection).ExtractPhone(VCardPhoneType.vptVoice).PhoneType)
        Assert.Equal({VCardPhoneType.vptVoice, VCardPhoneType.vptFax}, phones.Select(Function(phone) phone.PhoneType).ToArray())
    End Sub

    <Fact>
    Public Sub RegistrationFindsThePlugInsOfTheBuiltAssembly()
        Dim registration As New PlugInsRegistration(New WordWrapper(New WordInterop.Application()), Nothing)
        ' Registration writes the plug-in info file, which is then loaded and checked by its
        ' longName attributes.
        registration.AutomaticalyRegisterPlugIns(True)
        Dim names = XDocument.Load(PlugInModel.PlugInInfoLocation.PlugInInfoPath()).Root.Elements("plugIn").Select(Function(p) p.@longName)
        Assert.Contains("BrimeDor.Office.PlugIns.MailMerge", names)
        Assert.Contains("BrimeDor.Office.PlugIns.WebBrowser", names)
        Assert.Contains("BrimeDor.Office.PlugIns.ContactPerson", names)
    End Sub

    <Fact>
    Public Sub MailMergeListsTheGroupsFieldsAndInsertsADraggedOne()
        CoreTests.SignIn()
        Dim wordApp As New WordInterop.Application()
        Dim document = wordApp.Documents.Add()
        ' A server that sends fewer contact free field rows than the plug-in has slots.
        Dim crm As String = Server.DataFile("crm.xml")
        Dim seed As XDocument = XDocument.Load(crm)
        ' The copy is edited and saved over the data file, and the untouched seed is written back
        ' in Finally, even if Started throws, so later tests read the original data.
        Dim fewer As New XDocument(seed)
        fewer.Root.Element("freefields").@Contact = "11"
        fewer.Save(crm)
        Dim plugIn As MailMerge
        Try
            plugIn = Started(Of MailMerge)(New WordWrapper(wordApp), "Key", "CRM")
        Finally
            seed.Save(crm)
        End Try
        Dim lists = plugIn.Controls.Find("ListBoxWithHeaderCollection1", True).Single().Controls.Cast(Of ListBoxControl)().ToList()
        Assert.Equal("General", lists(0).Header.Text)
        Assert.Contains("Region", lists(0).Items.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
        Assert.Contains(OfficeModel.DocumentModel.WordDocumentHelper.MergeFieldsList, Function(f) f.FieldString = "CRM_ContactPerson_Email")
        ' The private drop handler is called through reflection with the field name and a Move
        ' effect, just as a finished drag would call it.
        GetType(MailMerge).GetMethod("listDragDropComplete", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(plugIn, {"CRM_Company_Name1", DragDropEffects.Move})
        ' The inserted merge field appears in the document text as its name between guillemets.
        Assert.Equal("«CRM_Company_Name1»", document.Content.Text)
    End Sub

    <Fact>
    Public Sub WebBrowserShowsTheServersPreferencesOrHelpPage()
        CoreTests.SignIn()
        Dim wrapper As New WordWrapper(New WordInterop.Application())
        Dim preferences = Started(Of PlugIns.WebBrowser)(wrapper, "Action", "LaunchPreference", "Parameter1", "paneOfficeAddIn", "Parameter2", "MSWord")
        ' Parameter1 and Parameter2 become the Pane and Application query values of the
        ' preferences address.
        Assert.Equal(Server.BaseUrl & "docs/SysOfficeAddInPreferences.aspx?Pane=paneOfficeAddIn&Application=MSWord", preferences.Address)
        Dim help = Started(Of PlugIns.WebBrowser)(wrapper, "Action", "LaunchHelp", "Parameter2", "MSWord")
        ' Without Parameter1 the help address carries only the Application value.
        Assert.Equal(Server.BaseUrl & "docs/SysOfficeAddInHelp.aspx?Application=MSWord", help.Address)
    End Sub

End Class
