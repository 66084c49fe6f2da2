Imports System.Windows.Forms
Imports BrimeDor.Office
Imports BrimeDor.Office.Host
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.Personalization
Imports BrimeDor.Office.Client.Services
Imports BrimeDor.Office.Client.Utils
Imports ExcelInterop = Microsoft.Office.Interop.Excel

''' <summary>009 in the host's life cycle (stubs/OfficeHost without its window), against the server stand-in.</summary>
Public Class ExcelTests
    Inherits StandInTests

    ''' <summary>The add-in may start once a process, as in Excel.</summary>
    Private Shared ReadOnly Started As New Lazy(Of AddInHost)(Function() StartAddIn("Excel"))

    <Fact>
    Public Sub StartsWithTheRibbonThatItsCallbacksDescribe()
        Dim ids = XElement.Parse(Started.Value.RibbonXml).Descendants().Select(Function(e) e.@id).ToList()
        Assert.Contains("ExcelGALNENIXQuickSaveRibbonSplitButton_btn", ids)
        Assert.Equal("Accounts import wizard", Started.Value.Callback("GetLabel", "ExcelAccountImportWizardRibbonButton"))
        ' The import wizard is offered to a full licence only; the server stand-in gives none: it
        ' keeps no licence type that a client sends, and hands out none that a profile file holds.
        Assert.False(CBool(Started.Value.Callback("GetVisible", "ExcelAccountImportWizardRibbonButton")))
        Assert.ThrowsAny(Of ServiceModel.FaultException)(Function() ProfileServiceUtil.Update(New ProfileService.ProfileData With {
            .SettingGroup = New ProfileService.EntityInteger With {.Value = 2, .IsDirty = True},
            .Type = New ProfileService.EntityInteger With {.Value = 1, .IsDirty = True},
            .Name = New ProfileService.EntityString With {.Value = "UserLicenseType", .IsDirty = True},
            .Value = New ProfileService.EntityObject With {.Value = "100", .IsDirty = True}}))
        Dim profileFile As String = Path.Combine(Home, "server", "profiles", "jdoe.xml")
        Dim profile As XDocument = XDocument.Load(profileFile)
        profile.Root.Add(<setting SettingGroup="2" Type="1" Name="UserLicenseType" Value="100"/>)
        profile.Save(profileFile)
        OfficeCore.Setting.Load(GetUserSettingsFrom.Server, True)
        Assert.False(CBool(Started.Value.Callback("GetVisible", "ExcelAccountImportWizardRibbonButton")))
    End Sub

    <Fact>
    Public Sub SavesTheWorkbookAndOpensItFromAWebPage()
        Dim host As AddInHost = Started.Value
        host.OpenDocument(Nothing)
        Dim workbook As ExcelInterop.Workbook = host.Application.ActiveWorkbook
        workbook.ActiveSheet.Cells(1, 1).Value = "Budget 2027"
        host.Callback("ExcelGALNENIXQuickSaveRibbonSplitButton_btn_Click", "ExcelGALNENIXQuickSaveRibbonSplitButton_btn")

        Dim number As Integer = CInt(workbook.CustomDocumentProperties("eSynDocHID").Value)
        Dim saved = DocumentBusinessLayer.RetrieveDocumentByDocumentNumber(number)
        Assert.Equal(1, saved.Type)
        Dim attachment As String = CStr(workbook.CustomDocumentProperties("eSynDocAttachmentID").Value)
        Dim fileName As String = workbook.Name
        workbook.Close()
        ' The wizard has run (a sign-in of another test writes the file again).
        WriteSettings("OA_ClientPreRequisites", "1")

        Dim web As New BrimeDor.Office.Excel.ExcelOpenGALNENIX()
        Assert.Empty(AnswerDialogs(Sub() web.LaunchMSExcel(number, Server.BaseUrl, saved.ID.ToString(), saved.Version, attachment, False), DialogResult.OK))
        Dim opened As ExcelInterop.Workbook = host.Application.ActiveWorkbook
        Assert.NotSame(workbook, opened)
        Assert.Equal(OfficeCore.GetDocumentTemporarySavePath() & fileName, opened.FullName)
        Assert.Equal("Budget 2027", opened.ActiveSheet.Cells(1, 1).Value)
    End Sub

    <Fact>
    Public Sub TheAccountsImportCopiesEverySheet()
        Dim host As AddInHost = Started.Value
        host.OpenDocument(Nothing)
        Dim workbook As ExcelInterop.Workbook = host.Application.ActiveWorkbook
        workbook.Worksheets.Add()
        workbook.Worksheets(1).Name = "Accounts"
        workbook.Worksheets(1).Cells(2, 1).Value = "ACME"
        workbook.Worksheets(2).Name = "Contacts"
        workbook.Worksheets(2).Cells(1, 2).Value = "Karel Bakker"
        ' The import is offered to a full licence only: it is called here as the ribbon button calls it.
        ' Mono's browser posts nothing, so the copy is read from the temporary file that it would post.
        Dim before As String() = Directory.GetFiles(Path.GetTempPath(), "*.xls")
        Dim messages = AnswerDialogs(Sub() ExcelDocumentHelper.ShowAccountImportWizard(GetType(BrimeDor.Office.Excel.ExcelUIHelper)), DialogResult.Cancel)
        workbook.Close(False)

        Assert.Equal("Synergy Enterprise: Accounts import wizard - MS Excel", Assert.Single(messages))
        Dim copy As ExcelInterop.Workbook = New ExcelInterop.Application().Workbooks.Open(Directory.GetFiles(Path.GetTempPath(), "*.xls").Except(before).Single())
        Assert.Equal("ACME", copy.Worksheets("Accounts").Cells(2, 1).Value)
        Assert.Equal("Karel Bakker", copy.Worksheets("Contacts").Cells(1, 2).Value)
    End Sub

End Class
