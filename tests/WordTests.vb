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
    Private Shared ReadOnly Started As New Lazy(Of AddInHost)(Function() StartAddIn("Word"))

    ''' <summary>Runs action; in the first window of type T that it shows, the button is clicked.</summary>
    Private Shared Sub Press(Of T As Form)(ByVal action As Action, ByVal button As String)
        Dim pressed As Boolean = False
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim shown As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If shown IsNot Nothing AndAlso Not pressed Then
                                       pressed = True
                                       DirectCast(shown.Controls.Find(button, True).Single(), Button).PerformClick()
                                   End If
                               End Sub
        timer.Start()
        action()
        timer.Stop()
        Assert.True(pressed, GetType(T).Name & " was not shown.")
    End Sub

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
        ' The mail merge group is offered with the HRM or CRM right only; the server stand-in gives neither.
        Assert.False(CBool(host.Callback("GetVisible", "MailMergeGroup")))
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
    Public Sub MergesTheAccountsFoundIntoANewDocument()
        Dim host As AddInHost = Started.Value
        Dim letter As WordInterop.Document = NewDocument("Dear «CRM_ContactPerson_LastName» of «CRM_Company_Code»")
        ' Making a merge document shows the CRM fields in the task pane.
        host.Callback("WordMakeMergeDocument_CRM_RibbonButton_Click", "WordMakeMergeDocument_CRM_RibbonButton")
        Press(Of MailMergeSearchForm)(Sub() host.Callback("WordSelectGroup_CRM_Search_RibbonButton_Click", "WordSelectGroup_CRM_Search_RibbonButton"), "btnDownload")
        Press(Of MailMergeSettings)(Sub() host.Callback("WordPerformMerge_NewDocument_RibbonButton_Click", "WordPerformMerge_NewDocument_RibbonButton"), "btnMerge")

        Dim merged As WordInterop.Document = host.Application.ActiveDocument
        Assert.NotSame(letter, merged)
        Assert.Equal("Dear Vos of ACME" & vbFormFeed & "Dear Peeters of GLOBEX", merged.Content.Text)
    End Sub

End Class
