Imports System.Windows.Forms
Imports BrimeDor.Office
Imports BrimeDor.Office.Host
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.Personalization
Imports WordInterop = Microsoft.Office.Interop.Word

''' <summary>011 in the host's life cycle (stubs/OfficeHost without its window), against the server stand-in.</summary>
Public Class WordTests
    Inherits StandInTests

    ''' <summary>The add-in may start once a process, as in Word.</summary>
    Private Shared ReadOnly Started As New Lazy(Of AddInHost)(
        Function()
            Dim host As AddInHost = StartAddIn("Word")
            ' As in Word, the ribbon is loaded before any document opens: the add-in refreshes it.
            Dim ribbon As New RibbonView(host)
            Return host
        End Function)


    ''' <summary>A new document in Word with the text.</summary>
    Private Shared Function NewDocument(ByVal text As String) As WordInterop.Document
        Started.Value.OpenDocument(Nothing)
        Dim document As WordInterop.Document = Started.Value.Application.ActiveDocument
        document.Content.Text = text
        Return document
    End Function

    <Fact>
    Public Sub StartsWithTheRibbonOfItsDocumentWindows()
        Dim host As AddInHost = Started.Value
        Dim ids = XElement.Parse(host.RibbonXml).Descendants().Select(Function(e) e.@id).ToList()
        Assert.Contains("WordGALNENIXQuickSaveRibbonSplitButton_btn", ids)
        Assert.Contains("WordSelectGroup_CRM_Search_RibbonButton", ids)
        Assert.Null(host.Ribbon.GetCustomUI("Microsoft.Word.Compose"))
        ' The mail merge group is offered with the HRM or CRM right where the Word merge setting is on
        ' (the server stand-in gives jdoe both rights and every user the setting).
        Assert.True(CBool(host.Callback("GetVisible", "MailMergeGroup")))
        Assert.True(CBool(host.Callback("GetEnabled", "WordSelectGroup_CRM_RibbonButton")))
    End Sub

    <Fact>
    Public Sub SavesTheDocumentAndOpensItFromAWebPage()
        Dim host As AddInHost = Started.Value
        Dim letter As WordInterop.Document = NewDocument("Offer for the new year")
        host.Callback("WordGALNENIXQuickSaveRibbonSplitButton_btn_Click", "WordGALNENIXQuickSaveRibbonSplitButton_btn")

        Dim number As Integer = CInt(letter.CustomDocumentProperties("eSynDocHID").Value)
        Dim saved = DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(number)
        Assert.Equal(1, saved.Type)
        Assert.EndsWith(".docx", letter.Name)
        Dim attachment As String = CStr(letter.CustomDocumentProperties("eSynDocAttachmentID").Value)
        letter.Close()
        ' The wizard has run (a sign-in of another test writes the file again).
        WriteSettings("OA_ClientPreRequisites", "1")

        Dim web As New BrimeDor.Office.Word.WordWIcon()
        Assert.Empty(AnswerDialogs(Sub() web.LaunchMSWord(number, Server.BaseUrl, saved.ID.ToString(), saved.Version, attachment, False), DialogResult.OK))
        Dim opened As WordInterop.Document = host.Application.ActiveDocument
        Assert.NotSame(letter, opened)
        Assert.Equal("Offer for the new year", opened.Content.Text)
    End Sub

    <Fact>
    Public Sub MergeFieldsDroppedFromThePaneStayInOrderAndOfferTheTargetGroup()
        Dim host As AddInHost = Started.Value
        NewDocument("Dear ")
        host.Callback("WordMakeMergeDocument_CRM_RibbonButton_Click", "WordMakeMergeDocument_CRM_RibbonButton")
        Dim selectGroup As ToolStripItem = RibbonItem(host, "Select target group")
        ' As shown before the document had a field; the drop makes the ribbon read the state again.
        selectGroup.Enabled = False
        ' Fields of the pane's list dropped (moved) on the document: the list drops a space, which the
        ' document takes, and the mail merge plug-in puts the field in at the selection.
        Dim mailMerge As Object = New BrimeDor.Office.Word.WordUIHelper().GetCalvetroTaskPaneManager().CurrentLoadedPlugIn
        Dim dragEnded = Sub(field As String) mailMerge.GetType().GetMethod("listDragDropComplete", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mailMerge, {field, DragDropEffects.Move})
        host.DropText(" ")
        dragEnded("CRM_Company_Code")
        ' Under Mono the list's drag may end before the document takes the drop.
        dragEnded("CRM_ContactPerson_LastName")
        host.DropText(" ")
        Assert.StartsWith("Dear «CRM_Company_Code»«CRM_ContactPerson_LastName»", host.Application.ActiveDocument.Content.Text)
        Assert.True(selectGroup.Enabled)
    End Sub

    ''' <summary>A letter with two merge fields, its data source the accounts that the merge search finds.</summary>
    Private Shared Function LetterToTheAccountsFound() As WordInterop.Document
        Dim host As AddInHost = Started.Value
        Dim letter As WordInterop.Document = NewDocument("Dear «CRM_ContactPerson_LastName» of «CRM_Company_Code»")
        ' Making a merge document shows the CRM fields in the task pane.
        host.Callback("WordMakeMergeDocument_CRM_RibbonButton_Click", "WordMakeMergeDocument_CRM_RibbonButton")
        Press(Of MailMergeSearchForm)(Sub() host.Callback("WordSelectGroup_CRM_Search_RibbonButton_Click", "WordSelectGroup_CRM_Search_RibbonButton"), "btnDownload")
        Return letter
    End Function

    <Fact>
    Public Sub MergesTheAccountsFoundIntoANewDocument()
        Dim letter As WordInterop.Document = LetterToTheAccountsFound()
        Press(Of MailMergeSettings)(Sub() Started.Value.Callback("WordPerformMerge_NewDocument_RibbonButton_Click", "WordPerformMerge_NewDocument_RibbonButton"), "btnMerge")

        Dim merged As WordInterop.Document = Started.Value.Application.ActiveDocument
        Assert.NotSame(letter, merged)
        Assert.Equal("Dear Vos of ACME" & vbFormFeed & "Dear Peeters of GLOBEX", merged.Content.Text)

        ' A search that found no accounts gives a data source with no records: the merge says it failed.
        ' The letter's fields were inserted through Word's field dialog, which adds a format switch.
        Dim noAccounts As String = Path.Combine(Home, "NoAccounts.txt")
        File.WriteAllText(noAccounts, "CRM_ContactPerson_LastName" & vbTab & "CRM_Company_Code")
        NewDocument("Dear «CRM_ContactPerson_LastName \* MERGEFORMAT» of «CRM_Company_Code \* MERGEFORMAT»").MailMerge.OpenDataSource(noAccounts)
        Dim messages = AnswerDialogs(Sub() Started.Value.Callback("WordPerformMerge_NewDocument_RibbonButton_Click", "WordPerformMerge_NewDocument_RibbonButton"), DialogResult.OK)
        Assert.Contains("Calvetro Synergy Enterprise: Unable to merge: The document has no data source.", messages)
    End Sub

    <Fact>
    Public Sub SavesEachMergedCopyOnTheServerWithItsAccount()
        LetterToTheAccountsFound()
        Dim documents As String = Path.Combine(Home, "server", "documents")
        Dim before As Integer = Directory.CreateDirectory(documents).GetDirectories().Length
        Press(Of MailMergeSettings)(Sub() Press(Of SaveAsDocument)(Sub() Started.Value.Callback("WordPerformMerge_Synergy_RibbonButton_Click", "WordPerformMerge_Synergy_RibbonButton"), "btnSave"), "btnMerge")

        Dim saved = Directory.GetDirectories(documents).Select(Function(folder) XDocument.Load(Path.Combine(folder, "1.xml"))).ToList()
        Assert.Equal(before + 2, saved.Count)
        Dim accounts = saved.Select(Function(d) d.Descendants().First(Function(e) e.Name.LocalName = "AccountID").Elements().Last().Value).ToList()
        Assert.Contains("3f2b8c1a-5d4e-4f60-9a7b-1c2d3e4f5a01", accounts)
        Assert.Contains("7a9c0e2b-6f1d-4b83-8c5e-2d3e4f5a6b02", accounts)
        Dim contents = Directory.GetFiles(Path.Combine(Home, "server", "binaries"), "*.bin", SearchOption.AllDirectories).Select(AddressOf File.ReadAllText).ToList()
        Assert.Contains(contents, Function(c) c.Contains("Dear Vos of ACME"))
        Assert.Contains(contents, Function(c) c.Contains("Dear Peeters of GLOBEX"))
    End Sub

    <Fact>
    Public Sub InsertsALinkToTheRequestTheRequestFormDescribes()
        Dim letter As WordInterop.Document = NewDocument("")
        Started.Value.Callback("WordRequestRibbonButton_Click", "WordRequestRibbonButton")
        Dim request As BrimeDor.Office.Word.RequestForm = Application.OpenForms.OfType(Of BrimeDor.Office.Word.RequestForm)().Single()
        request.Controls.Find("txtDescription", True).Single().Text = "Laptop & dock"
        Press(Of BrimeDor.Office.Word.UrlForm)(Sub() Click(request, "btnCreate"), "cmdLink")

        Dim link As WordInterop.Hyperlink = letter.Hyperlinks.Cast(Of WordInterop.Hyperlink)().Single()
        Assert.Equal("Request: Laptop & dock", link.TextToDisplay)
        ' The free text is sent encoded, so its "&" does not start a parameter of its own.
        Assert.Equal(Server.BaseUrl & "docs/WFLRequestTypes.aspx?BCAction=1&Description=Laptop%20%26%20dock", link.Address)
        Assert.Equal("Request: Laptop & dock", letter.Content.Text)
    End Sub

End Class
