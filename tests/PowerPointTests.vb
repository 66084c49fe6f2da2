Imports System.Windows.Forms
Imports BrimeDor.Office
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Host
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.Personalization
Imports PowerPointInterop = Microsoft.Office.Interop.PowerPoint

''' <summary>010 in the host's life cycle (stubs/OfficeHost without its window), against the server stand-in.</summary>
Public Class PowerPointTests
    Inherits StandInTests

    ''' <summary>The add-in may start once a process, as in PowerPoint.</summary>
    Private Shared ReadOnly Started As New Lazy(Of AddInHost)(Function() StartAddIn("PowerPoint"))

    Friend Shared ReadOnly Property Host As AddInHost
        Get
            Return Started.Value
        End Get
    End Property

    ''' <summary>Runs action; the first window of type T that it shows is read by look and closed.</summary>
    Friend Shared Function Watch(Of T As Form)(ByVal action As Action, ByVal look As Func(Of T, String)) As String
        Dim seen As String = Nothing
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim shown As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If shown IsNot Nothing AndAlso seen Is Nothing Then
                                       seen = look(shown)
                                       shown.Close()
                                   End If
                               End Sub
        timer.Start()
        action()
        timer.Stop()
        Return seen
    End Function

    <Fact>
    Public Sub StartsWithTheRibbonThatItsCallbacksDescribe()
        Dim ribbon As XElement = XElement.Parse(Host.RibbonXml)
        Dim ids = ribbon.Descendants().Select(Function(e) e.@id).ToList()
        Assert.Contains("PowerPointGALNENIXQuickSaveRibbonSplitButton_btn", ids)
        Assert.Contains("PowerPointGALNENIXOpenDocumentRibbonButton", ids)
        Assert.Equal("Save as", Host.Callback("GetLabel", "PowerPointGALNENIXSaveAsRibbonButton"))
        Assert.IsType(Of Drawing.Bitmap)(Host.Callback("GetImage", "PowerPointGALNENIXOpenDocumentRibbonButton"))
    End Sub

    <Fact>
    Public Sub SavesThePresentationAndOpensItFromAWebPage()
        Host.OpenDocument(Nothing)
        Dim presentation As PowerPointInterop.Presentation = Host.Application.ActivePresentation
        presentation.Slides(1).Text = "Quarterly review" & vbCr & "Figures"
        Host.Callback("PowerPointGALNENIXQuickSaveRibbonSplitButton_btn_Click", "PowerPointGALNENIXQuickSaveRibbonSplitButton_btn")

        Dim saved = DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(CInt(presentation.CustomDocumentProperties("eSynDocHID").Value))
        Assert.Equal("Quarterly review", saved.Subject)
        Assert.Equal(1, saved.Type)
        Assert.True(CBool(Host.Callback("GetEnabled", "PowerPointGALNENIXViewRibbonToggleButton")))

        Dim portal As String = Watch(Of BrowserForm)(Sub() Host.Callback("PowerPointViewRibbonToggleButton_Click", "PowerPointGALNENIXViewRibbonToggleButton", True), Function(f) f.WebBrowser.Url.ToString())
        Assert.StartsWith(Server.BaseUrl & "docs/DocView.aspx?", portal)
        Assert.Contains(saved.ID.ToString(), portal)

        Dim attachment As String = CStr(presentation.CustomDocumentProperties("eSynDocAttachmentID").Value)
        presentation.Close()
        ' The wizard has run (a sign-in of another test writes the file again).
        WriteSettings("OA_ClientPreRequisites", "1")
        Dim web As New BrimeDor.Office.PowerPoint.PowerPointOpenGALNENIX()
        Assert.Empty(AnswerDialogs(Sub() web.LaunchPowerPoint(saved.DocumentNumber, Server.BaseUrl, saved.ID.ToString(), saved.Version, attachment, False), DialogResult.OK))
        Dim opened As PowerPointInterop.Presentation = Host.Application.ActivePresentation
        Assert.NotSame(presentation, opened)
        Assert.Equal("Quarterly review" & vbCr & "Figures", opened.Slides(1).Text)
    End Sub

    <Fact>
    Public Sub APresentationWithNoSlidesIsSavedWithNoSubject()
        ' A file that is not the stand-in's own XML opens with no slides; in the temp folder its name is not the subject.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "Review.pptx")
        IO.File.WriteAllText(file, "Notes for the review")
        Host.OpenDocument(file)
        Dim presentation As PowerPointInterop.Presentation = Host.Application.ActivePresentation
        Assert.Equal(0, presentation.Slides.Count)
        Host.Callback("PowerPointGALNENIXQuickSaveRibbonSplitButton_btn_Click", "PowerPointGALNENIXQuickSaveRibbonSplitButton_btn")
        Assert.Equal("(No subject)", DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(CInt(presentation.CustomDocumentProperties("eSynDocHID").Value)).Subject)
    End Sub

    <Fact>
    Public Sub ASavedPresentationIsSavedAgainAsItsTypeSays()
        Host.OpenDocument(Nothing)
        Dim presentation As PowerPointInterop.Presentation = Host.Application.ActivePresentation
        Dim number = Function() CInt(presentation.CustomDocumentProperties("eSynDocHID").Value)
        Dim quickSave = Sub() Assert.Empty(AnswerDialogs(Sub() Host.Callback("PowerPointGALNENIXQuickSaveRibbonSplitButton_btn_Click", "PowerPointGALNENIXQuickSaveRibbonSplitButton_btn"), DialogResult.Cancel))
        quickSave()
        Dim general As Integer = number()
        ' General (type 1) keeps versions: saving again makes version 2 of the same document.
        quickSave()
        Assert.Equal(general, number())
        Assert.Equal("2", DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(general).Version)

        ' Save as offers a new version; saved as a new Contract (type 4) for Globex, it is a document of its own.
        Press(Of SaveAsDocument)(Sub() Host.Callback("PowerPointSaveAsRibbonButton_Click", "PowerPointGALNENIXSaveAsRibbonButton"), "btnSave",
                                 Sub(form)
                                     Assert.True(form.Controls.Find("OptNewVersion", True).Single().Visible)
                                     DirectCast(form.Controls.Find("OptNewDoc", True).Single(), RadioButton).Checked = True
                                     form.Controls.Find("Type", True).OfType(Of BrowserFieldControl)().Single().SetBrowseFieldValues("4", "Contract")
                                     form.Controls.Find("AssociatCode", True).OfType(Of BrowserFieldControl)().Single().SetBrowseFieldValues("7a9c0e2b-6f1d-4b83-8c5e-2d3e4f5a6b02", "Globex Trading", "GLOBEX")
                                 End Sub)
        Dim contract As Integer = number()
        Assert.NotEqual(general, contract)
        ' A Contract is saved again by checking it out and in: the same version, held by no one.
        presentation.Slides(1).Text = "Terms"
        quickSave()
        Dim saved = DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(contract)
        Assert.Equal(("1", "GLOBEX", 0), (saved.Version, saved.AccountCode, saved.CheckedOutBy))
    End Sub

End Class
