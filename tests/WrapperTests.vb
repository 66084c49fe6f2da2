' These tests cover the wrappers over Word, Excel, PowerPoint and Outlook: which application each
' one reports, the name and saved state of the active document, per-document data and copying
' marked fields into a document or mail. They also cover the Outlook extender's junk filter and
' contact mailing, and the plug-in manager reading its plug-in list from the config XML. Most
' tests create their own application object and check the wrapper's view right after acting on
' that application directly. The Outlook application lasts for the whole run, so the extender test
' deletes every item it creates.
Imports BrimeDor.Office
Imports BrimeDor.Office.PlugInModel
Imports WordInterop = Microsoft.Office.Interop.Word
Imports ExcelInterop = Microsoft.Office.Interop.Excel
Imports PowerPointInterop = Microsoft.Office.Interop.PowerPoint
Imports OutlookInterop = Microsoft.Office.Interop.Outlook

''' <summary>005: the Office wrappers over each application, and the plug-in manager.</summary>
Public Class WrapperTests
    Inherits StandInTests

    Private Shared Function Kinds(ByVal wrapper As OfficeWrapper) As Boolean()
        ' The flags come in a fixed order: Word, Excel, PowerPoint, Outlook. Each wrapper is
        ' expected to have True only at its own position.
        Return {wrapper.IsWord, wrapper.IsExcel, wrapper.IsPowerPoint, wrapper.IsOutlook}
    End Function

    ''' <summary>A new document is not saved; after saving under a file name it is.</summary>
    Private Shared Sub AssertSavedOnlyAfterSave(ByVal wrapper As OfficeWrapper, ByVal newName As String, ByVal save As Action, ByVal savedName As String)
        Assert.True(wrapper.HasActiveDocument)
        Assert.Equal(newName, wrapper.GetName)
        Assert.False(wrapper.IsSaved)
        ' The save runs between the two sets of checks on the same wrapper. The name afterwards
        ' has no folder: saving to TempFile("letter.docx"), which is Home\documents\letter.docx,
        ' makes GetName return letter.docx.
        save()
        Assert.Equal(savedName, wrapper.GetName)
        Assert.True(wrapper.IsSaved)
    End Sub

    Private Shared Function TempFile(ByVal name As String) As String
        Return Path.Combine(Home, "documents", name)
    End Function

    <Fact>
    Public Sub WordWrapperFollowsTheActiveDocument()
        Dim wordApplication As New WordInterop.Application()
        Dim wrapper As New WordWrapper(wordApplication)
        Assert.Equal({True, False, False, False}, Kinds(wrapper))
        Dim document = wordApplication.Documents.Add()
        AssertSavedOnlyAfterSave(wrapper, document.Name, Sub() document.SaveAs(TempFile("letter.docx")), "letter.docx")
        ' Marking the document changed after its save turns IsSaved back to False, so the wrapper
        ' reads the flag from the document each time it is asked.
        document.Saved = False
        Assert.False(wrapper.IsSaved)
    End Sub

    <Fact>
    Public Sub ExcelWrapperFollowsTheActiveWorkbook()
        Dim excelApplication As New ExcelInterop.Application()
        Dim wrapper As New ExcelWrapper(excelApplication)
        Assert.Equal({False, True, False, False}, Kinds(wrapper))
        Dim workbook = excelApplication.Workbooks.Add()
        AssertSavedOnlyAfterSave(wrapper, workbook.Name, Sub() workbook.SaveAs(TempFile("budget.xlsx")), "budget.xlsx")
    End Sub

    <Fact>
    Public Sub PowerPointWrapperFollowsTheActivePresentation()
        Dim powerPointApplication As New PowerPointInterop.Application()
        Dim wrapper As New PowerPointWrapper(powerPointApplication)
        Assert.Equal({False, False, True, False}, Kinds(wrapper))
        Dim presentation = powerPointApplication.Presentations.Add()
        AssertSavedOnlyAfterSave(wrapper, presentation.Name, Sub() presentation.SaveAs(TempFile("pitch.pptx")), "pitch.pptx")
    End Sub

    <Fact>
    Public Sub OutlookWrapperFollowsTheOpenMail()
        Dim mailApplication As New OutlookInterop.Application()
        Dim wrapper As New OutlookWrapper(mailApplication)
        Assert.Equal({False, False, False, True}, Kinds(wrapper))
        ' With no mail displayed, Outlook has no active document. Display(False) opens the mail
        ' without blocking, and it then becomes the active item.
        Assert.False(wrapper.HasActiveDocument)
        Dim mail As OutlookInterop.MailItem = mailApplication.CreateItem(OutlookInterop.OlItemType.olMailItem)
        mail.Subject = "Quotation"
        mail.Display(False)
        ' For a mail, the name is its subject, both before and after saving.
        AssertSavedOnlyAfterSave(wrapper, "Quotation", Sub() mail.Save(), "Quotation")
    End Sub

    <Fact>
    Public Sub DataIsKeptPerDocument()
        Dim wordApplication As New WordInterop.Application()
        Dim wrapper As New WordWrapper(wordApplication)
        Dim first = wordApplication.Documents.Add()
        ' Data(Nothing) stands for the active document. 17 is stored for the first document, then
        ' the second one becomes active with its own empty store. The first keeps 17, and
        ' Data(second) is the same object as Data(Nothing).
        wrapper.Data(Nothing)("DocumentNumber") = 17
        Dim second = wordApplication.Documents.Add()
        Assert.False(wrapper.Data(Nothing).ContainsKey("DocumentNumber"))
        Assert.Equal(17, wrapper.Data(first)("DocumentNumber"))
        Assert.Same(wrapper.Data(second), wrapper.Data(Nothing))
    End Sub

    ''' <summary>Marked fields go after the text at the end, one per line, in Word and in an open mail.</summary>
    <Fact>
    Public Sub MarkedFieldsAreAddedAtTheEndOfTheDocument()
        Dim fields As New List(Of KeyValuePair(Of String, Object)) From {New KeyValuePair(Of String, Object)("Name", "Ann Lee"), New KeyValuePair(Of String, Object)("City", "Oslo")}
        Dim wordApplication As New WordInterop.Application()
        Dim document = wordApplication.Documents.Add()
        document.Content.InsertAfter("Dear Ann")
        Dim wordWrapper As New WordWrapper(wordApplication)
        wordWrapper.CopyMarkedFieldsToOfficeDocument(fields, InsertPosition.EndOfTheDocument)
        ' The fields are appended with nothing between them and the existing text. ChrW(11) is
        ' Word's line break within a paragraph, giving "Dear Ann" + "Ann Lee" + break + "Oslo".
        Assert.Equal("Dear AnnAnn Lee" & ChrW(11) & "Oslo", document.Content.Text)
        Dim mailApplication As New OutlookInterop.Application()
        Dim mail As OutlookInterop.MailItem = mailApplication.CreateItem(OutlookInterop.OlItemType.olMailItem)
        mail.Body = "Dear Ann"
        mail.Display(False)
        Dim mailWrapper As New OutlookWrapper(mailApplication)
        mailWrapper.CopyMarkedFieldsToOfficeDocument(fields, InsertPosition.EndOfTheDocument)
        ' In a mail body, the separator between fields is Environment.NewLine instead of Word's
        ' line break.
        Assert.Equal("Dear AnnAnn Lee" & Environment.NewLine & "Oslo", mail.Body)
    End Sub

    ''' <summary>The junk filter moves unread offers only; the mailing to contacts passes over one with no address.</summary>
    <Fact>
    Public Sub OutlookExtenderMovesUnreadOffersAndMailsEachContactWithAnAddress()
        Dim application As New OutlookInterop.ApplicationClass()
        Dim extender As New OutlookExtender()
        Dim offer = application.Receive("shop@example.org", "Special offer", "Half price.")
        Dim reply = application.Receive("ann@example.org", "Re: your special offer", "Agreed.")
        ' The reply also contains the phrase, so marking it read is the only reason it is left in
        ' place.
        reply.UnRead = False
        ' The filter is lower case yet "Special offer" is moved, so subjects are matched without
        ' regard to case.
        extender.MoveFilteredItemToJunkFolder(application, "special offer")
        Dim junk = application.GetDefaultFolder(OutlookInterop.OlDefaultFolders.olFolderJunk).Items.Cast(Of OutlookInterop.MailItem)()
        Assert.Equal({"Special offer"}, junk.Select(Function(mail) mail.Subject))
        offer.Delete()
        reply.Delete()

        ' This contact matches the company filter but has no e-mail address, so the mailing must
        ' pass over it without failing.
        Dim noAddress As OutlookInterop.ContactItem = application.CreateItem(OutlookInterop.OlItemType.olContactItem)
        noAddress.LastName = "Berg"
        noAddress.CompanyName = "Berg Bouw"
        noAddress.Save()
        Dim ann As OutlookInterop.ContactItem = application.CreateItem(OutlookInterop.OlItemType.olContactItem)
        ann.Email1Address = "ann@example.org"
        ann.CompanyName = "Berg Bouw"
        ann.Save()
        ' Both contacts match the filter string, in Outlook's item restriction syntax. Exactly one
        ' sent mail, addressed to ann, shows that only the contact with an address was mailed.
        extender.SendEmailtoContacts(application, "Price list", Nothing, "New prices.", Nothing, "[CompanyName] = 'Berg Bouw'", OutlookInterop.OlImportance.olImportanceNormal)
        Dim sent = application.GetDefaultFolder(OutlookInterop.OlDefaultFolders.olFolderSentMail).Items.Cast(Of OutlookInterop.MailItem)().Where(Function(mail) mail.Subject = "Price list").ToList()
        Assert.Equal({"ann@example.org"}, sent.Select(Function(mail) mail.To))
        ' An attachment that another program holds locked: no mail goes without it, and the user is told.
        Dim prices As String = Path.Combine(Path.GetTempPath(), "Prices.txt")
        File.WriteAllText(prices, "Prices")
        ' FileShare.None keeps the attachment locked until the Using block ends, so the extender
        ' cannot attach it.
        Using holder As New FileStream(prices, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Dim messages = AnswerDialogs(Sub() extender.SendEmailtoContacts(application, "Prices", Nothing, "Attached.", prices, "[CompanyName] = 'Berg Bouw'", OutlookInterop.OlImportance.olImportanceNormal), Windows.Forms.DialogResult.OK)
            ' A single dialog is expected for the whole mailing, not one per contact.
            Assert.Contains("The following error occurred", Assert.Single(messages))
        End Using
        ' Nothing titled "Prices" reached Sent Mail, not even for the contact with an address.
        Assert.DoesNotContain(application.GetDefaultFolder(OutlookInterop.OlDefaultFolders.olFolderSentMail).Items.Cast(Of OutlookInterop.MailItem)(), Function(mail) mail.Subject = "Prices")
        ' The Outlook stand-in is one for the whole run, so what this test made goes again.
        sent.ForEach(Sub(mail) mail.Delete())
        noAddress.Delete()
        ann.Delete()
    End Sub

    <Fact>
    Public Sub PlugInManagerCreatesThePlugInOfItsApplicationByLongName()
        ' The config lists two plug-ins under one home, one for Word and one for Excel.
        File.WriteAllText(Path.Combine(ClientDataFolder, "BrimeDor.Office.Config.xml"),
            "<plugIns home=""BrimeDor.Office.Tests.Sample"">" &
            PlugInEntry("Sample", "Word") & PlugInEntry("SheetOnly", "Excel") & "</plugIns>")
        Dim manager As New PlugInManager(New WordWrapper(New WordInterop.Application()))
        ' A manager over a Word wrapper loads only the Word entry, so the count is 1 and the Excel
        ' entry is absent.
        Assert.Equal(1, manager.Count())
        Assert.False(manager.Contains("BrimeDor.Office.Tests.SheetOnly"))
        Dim plugIn As IPlugIn = manager.PlugIn("BrimeDor.Office.Tests.Sample")
        Assert.IsType(Of SamplePlugIn)(plugIn)
        Assert.Equal("Sample", plugIn.PlugInInfo.PlugInName)
        Assert.Equal("BrimeDor.Office.Tests.Sample", plugIn.PlugInInfo.AssemblyPlugInLongName)
        ' An unknown long name gives Nothing, not an exception.
        Assert.Null(manager.PlugIn("BrimeDor.Office.Tests.Missing"))
    End Sub

    Private Shared Function PlugInEntry(ByVal name As String, ByVal application As String) As String
        ' Both entries name the same SamplePlugIn class and differ only in name and supported
        ' application. So it is the application filter alone that keeps SheetOnly out of a Word
        ' manager.
        Return String.Format("<plugIn name=""{0}""><assemblyName>BrimeDor.Office.Tests</assemblyName><class>BrimeDor.Office.Tests.SamplePlugIn</class>" &
            "<supportedOfficeApplication>{1}</supportedOfficeApplication><oneInstanceOnly>true</oneInstanceOnly><version>1.0</version>" &
            "<description>Sample</description><paramNames></paramNames></plugIn>", name, application)
    End Function

End Class

''' <summary>A plug-in for the plug-in manager to create.</summary>
Public Class SamplePlugIn
    Inherits PlugInBase
End Class
