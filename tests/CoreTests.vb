' Tests the core's settings, terms, document save and retrieval, HTML parsing and the save-as
' form. Most tests start with SignIn, which writes the settings, creates the shared context once,
' authenticates and loads the user settings from file. The save-as form test drives the modal
' dialog by queueing its steps with BeginInvoke from the Shown handler, so they run inside
' ShowDialog's message loop, while AnswerDialogs answers the dialogs with OK and returns their
' texts.
Imports BrimeDor.Office
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Globalization
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.Personalization

''' <summary>001: the core's settings, captions and document save, against the server stand-in.</summary>
Public Class CoreTests
    Inherits StandInTests

    ''' <summary>Signs in as the program does and reads the settings files.</summary>
    Friend Shared Sub SignIn()
        WriteSettings()
        If ApplicationContext.Current Is Nothing Then ApplicationRuntime.CreateCurrentContext(Of OfficeApplicationContext)()
        ' At the address that the add-ins sign in to: the web site setting without its trailing slash.
        Assert.True(ApplicationContext.Current.AuthenticateUser(Server.BaseUrl.TrimEnd("/"c), "jdoe", "secret", False))
        ' User settings are loaded from file only after authentication has succeeded.
        OfficeCore.Setting.Load(GetUserSettingsFrom.File, True)
    End Sub

    <Fact>
    Public Sub SettingsComeFromTheSettingsFileTheServerAndThisMachine()
        SignIn()
        ' The web site read back carries the trailing slash that sign-in trimmed.
        Assert.Equal(Server.BaseUrl, OfficeCore.Setting.DefaultWebSite(True))
        ' A second load, from the server, supplies the date format and resource id checked next.
        OfficeCore.Setting.Load(GetUserSettingsFrom.Server, True)
        Assert.Equal("dd-MM-yyyy", OfficeCore.Setting.DateFormat)
        Assert.Equal(1001, OfficeCore.Resource.ResourceID)
        ' LastUsedUserName takes a default as its argument; assigning through it stores the name,
        ' which Save writes to the local settings file.
        OfficeCore.Setting.LastUsedUserName("") = "jdoe"
        OfficeCore.Setting.Save()
        OfficeCore.Setting.Reset()
        ' After Reset the getter returns the passed default, so the name is gone from memory while
        ' the file checked next still holds it.
        Assert.Equal("nobody", OfficeCore.Setting.LastUsedUserName("nobody"))
        Assert.Contains("jdoe", File.ReadAllText(Path.Combine(ClientDataFolder, "BrimeDor.Office.LocalSettings.xml")))
    End Sub

    <Fact>
    Public Sub TermsShowTheUsersLanguage()
        SignIn()
        TermManager.SetLanguage("NL")
        TermManager.GetTermsFromServer(Server.BaseUrl)
        Assert.Equal("Verzoek", OfficeCore.Term.String(16, "Request"))
        ' The term id goes in as text, and the suffix is appended to the translated term.
        Assert.Equal("Verzoek (2)", OfficeCore.Term.ConstructTerm("16", "Request", 0, " (2)"))
        TermManager.SetLanguage("EN")
    End Sub

    <Fact>
    Public Sub SavesADocumentAndRetrievesItByNumber()
        SignIn()
        Dim data As New DocumentData With {.EnableDocumentTypeAutoRetrieval = True}
        ' Type is set after auto-retrieval is enabled, so setting it fills the type definition
        ' whose description is checked next.
        data.Type = 2
        data.Subject = "Quotation for Anna"
        data.ProjectNumber = "P-17"
        Assert.Equal("Letter", data.TypeDefinition.TypeDescription)

        Dim saved As DocumentData = DocumentBusinessLayer.SaveAsNewDocument(data)
        Assert.True(saved.DocumentNumber > 0)
        ' A newly saved document is expected to start at version 1.
        Assert.Equal("1", saved.Version)

        Dim read As DocumentData = DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(saved.DocumentNumber)
        Assert.Equal(saved.ID, read.ID)
        Assert.Equal("Quotation for Anna", read.Subject)
        Assert.Equal("P-17", read.ProjectNumber)
        Assert.True(DocumentBusinessLayer.ValidateByDocumentID(read))
        Assert.True(DocumentBusinessLayer.ValidateByDocumentNumber(read))
        Assert.True(DocumentBusinessLayer.ValidateByDocumentType(read))
        ' What one document changed is not sent for another.
        Assert.DoesNotContain("ProjectNumber", New DocumentData().ToDirtyPropertyNameList())
        ' A retrieve after a new document was opened leaves the next new document new.
        Assert.Equal(Guid.Empty, DocumentBusinessLayer.RetrieveNewDocumentWithDefaults(2).ID)
        ' Retrieving an existing document between two requests for a new type-2 document must
        ' leave the second one with an empty ID too.
        DocumentBusinessLayer.RetrieveDocumentByDocumentId(saved.ID)
        Assert.Equal(Guid.Empty, DocumentBusinessLayer.RetrieveNewDocumentWithDefaults(2).ID)
    End Sub

    <Fact>
    Public Sub HtmlCleanupKeepsATagThatIsNotClosed()
        Dim page As String = Path.Combine(ClientDataFolder, "unclosed.htm")
        ' The o:p element inside the paragraph must survive the cleanup, while the lang attribute
        ' on html is expected to be removed.
        File.WriteAllText(page, "<html lang=""en""><body><p>Dear Ann<o:p></p></body></html>")
        Dim cleaned As String = Nothing
        ' The parse runs on a task with a ten-second wait, so a hang fails the test instead of
        ' blocking it.
        Assert.True(Threading.Tasks.Task.Run(Sub() cleaned = DocumentHelper.DocumentParser.ParseHTMLContent(page)).Wait(10000))
        Assert.Equal("<html><body><p>Dear Ann<o:p></p></body></html>", cleaned)
    End Sub

    <Fact>
    Public Sub HtmlBackgroundImagesAreFoundInTheirFolderWhateverTheQuotes()
        Dim page As String = Path.Combine(ClientDataFolder, "backgrounds")
        Directory.CreateDirectory(Path.Combine(page, "images"))
        For Each image As String In {"bare.gif", "double.gif", "single.gif"}
            File.WriteAllText(Path.Combine(page, "images", image), "GIF89a")
        Next
        ' The three background attributes use no quotes, double quotes and single quotes, one per
        ' line.
        Dim html As String = "<td background=images\bare.gif width=50>" & vbCrLf & "<td background=""images\double.gif"">" & vbCrLf & "<td background='images\single.gif'>"
        Dim images = DocumentHelper.DocumentParser.ExtractBackgroundImagesFromHtmlContent(page, html)
        ' The values are sorted before comparing, so the order the images come back in does not
        ' matter.
        Assert.Equal({"bare.gif", "double.gif", "single.gif"}, images.Values.OrderBy(Function(image) image))
    End Sub

    <Fact>
    Public Sub RefusesADocumentWithoutItsMandatoryFields()
        SignIn()
        Dim data As New DocumentData With {.Type = 2}
        ' Saving a type-2 document with no subject is expected to fail with a message that names
        ' the field.
        Dim fault = Assert.Throws(Of Exceptions.OperationException)(Function() DocumentBusinessLayer.SaveAsNewDocument(data))
        Assert.Contains("Subject", fault.Message)
    End Sub


    <Fact>
    Public Sub SaveAsFormReportsAnEmptyMandatoryField()
        SignIn()
        Dim data As New DocumentData With {.EnableDocumentTypeAutoRetrieval = True, .ServerURL = Server.BaseUrl}
        data.Type = 2
        Dim uiHelper As New OfficeUIHelper()
        Dim parameters = New ExcelDocumentHelper().GetDefaultSaveDocumentParameters(uiHelper)
        parameters.SaveMethod = SaveMethod.SaveAs
        parameters.Data = data
        Dim messages As List(Of String)
        Dim clamped As String = Nothing
        ' The form gets the same parameters object, and its result is read back through
        ' SaveDocumentParameters.
        Using form As New SaveAsDocument(uiHelper, parameters)
            ' BeginInvoke queues the steps to run after the Shown handler returns, inside
            ' ShowDialog's message loop.
            AddHandler form.Shown, Sub() form.BeginInvoke(Sub()
                                                              ' A level above the type's highest (101: Letter uses projects) is set to that highest.
                                                              Dim security = DirectCast(GetType(SaveAsDocument).GetProperty("dropdownSecurity", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), Controls.DropDownFieldControl)
                                                              security.DropDownTextFieldText = "150"
                                                              ' Validating the inner text box through its
                                                              ' protected OnValidated is expected to bring 150
                                                              ' down to the type's highest level.
                                                              GetType(Windows.Forms.Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(security.Controls.Find("DropDownTextField", True).Single(), {EventArgs.Empty})
                                                              clamped = security.DropDownTextFieldText
                                                              ' A level within range is set before accepting, so
                                                              ' the only faults left are the empty mandatory
                                                              ' fields.
                                                              security.DropDownTextFieldText = "10"
                                                              ' Accepting runs the mandatory check, whose message
                                                              ' AnswerDialogs answers with OK; Close then ends the
                                                              ' dialog.
                                                              form.AcceptButton.PerformClick()
                                                              form.Close()
                                                          End Sub)
            messages = AnswerDialogs(Sub() form.ShowDialog(), Windows.Forms.DialogResult.OK, form)
        End Using
        ' Letter (type 2) needs an account; the subject is always needed; the type is given.
        Dim message As String = Assert.Single(messages)
        Assert.Contains("Mandatory: Subject", message)
        Assert.Contains("Mandatory: Account", message)
        Assert.DoesNotContain("Document type", message)
        Assert.Equal("101", clamped)

        ' A document's tags beyond the most a document may have (10 here) are not saved.
        Dim tagged As New DocumentData With {.EnableDocumentTypeAutoRetrieval = True, .ServerURL = Server.BaseUrl}
        tagged.Type = 2
        tagged.Subject = "Tagged"
        tagged.AccountID = New Guid("3f2b8c1a-5d4e-4f60-9a7b-1c2d3e4f5a01")
        tagged.AccountCode = "ACME"
        tagged.AccountName = "Acme Corporation"
        ' Twelve tags, t1 to t12, joined by commas: two more than the most allowed.
        tagged.UserTags = String.Join(",", Enumerable.Range(1, 12).Select(Function(tag) "t" & tag))
        parameters.Data = tagged
        Using form As New SaveAsDocument(uiHelper, parameters)
            AddHandler form.Shown, Sub() form.BeginInvoke(Sub()
                                                              ' The user opens the tags.
                                                              DirectCast(form.Controls.Find("xppnlTagging", True).Single(), Controls.Free.XPPanel).PanelState = Controls.Free.XPPanelState.Expanded
                                                              form.AcceptButton.PerformClick()
                                                              form.Close()
                                                          End Sub)
            ' With every mandatory field filled, no dialog is expected.
            Assert.Empty(AnswerDialogs(Sub() form.ShowDialog(), Windows.Forms.DialogResult.OK, form))
            ' Only the first ten tags remain, in their original order.
            Assert.Equal("t1,t2,t3,t4,t5,t6,t7,t8,t9,t10", form.SaveDocumentParameters.Data.UserTags)
        End Using
    End Sub
End Class
