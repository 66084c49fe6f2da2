Imports BrimeDor.Office
Imports BrimeDor.Office.Host
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports OutlookInterop = Microsoft.Office.Interop.Outlook

''' <summary>004 in the host's life cycle (stubs/OfficeHost without its window), against the server stand-in.</summary>
Public Class OutlookTests
    Inherits StandInTests

    ''' <summary>The add-in may start once a process, as in Outlook.</summary>
    Private Shared ReadOnly Started As New Lazy(Of AddInHost)(Function() StartAddIn("Outlook"))

    Private Shared ReadOnly Property Host As AddInHost
        Get
            Return Started.Value
        End Get
    End Property

    Private Shared ReadOnly Property Explorer As OutlookInterop.StandIn.Explorer
        Get
            Return DirectCast(Host.Application.ActiveExplorer(), OutlookInterop.StandIn.Explorer)
        End Get
    End Property

    ''' <summary>A mail from the sender arrives in the Inbox, which the main window shows.</summary>
    Private Shared Function Arrived(ByVal from As String, ByVal subject As String, ByVal body As String) As OutlookInterop.MailItem
        Dim application As OutlookInterop.ApplicationClass = Host.Application
        Explorer.CurrentFolder = application.GetDefaultFolder(OutlookInterop.OlDefaultFolders.olFolderInbox)
        Return application.Receive(from, subject, body)
    End Function

    <Fact>
    Public Sub StartsWithTheRibbonThatItsCallbacksDescribe()
        Dim ids = XElement.Parse(Host.RibbonXml).Descendants().Select(Function(e) e.@id).ToList()
        Assert.Contains("GALNENIXMailSaveRibbon_btn", ids)
        Assert.Contains("GALNENIXSearchBox", ids)
        Assert.Equal("Save as", Host.Callback("GetLabel", "GALNENIXMailSaveAsRibbon"))
        Assert.Contains("MailSaveRibbonSplitButton_btn", Host.Ribbon.GetCustomUI("Microsoft.Outlook.Mail.Read"))
    End Sub

    <Fact>
    Public Sub QuickSavesTheSelectedMailToTheServer()
        Dim mail As OutlookInterop.MailItem = Arrived("anna@example.com", "Offer 2027", "Please find our offer.")
        Explorer.Select(mail)
        Assert.True(CBool(Host.Callback("GetEnabled", "GALNENIXMailSaveRibbon")))
        Assert.False(CBool(Host.Callback("GetEnabled", "GALNENIXMailViewRibbon")))

        Host.Callback("GALNENIXMailSaveRibbon_btn_Click", "GALNENIXMailSaveRibbon_btn")

        Dim properties As New ItemCustomProperties(mail)
        Assert.True(CBool(properties(DocumentCustomProperties.SavedToSynergy)))
        Dim saved = DocumentBusinessLayer.RetrieveDocumentByDocumentNumberWithBody(CInt(properties(DocumentCustomProperties.HID)))
        Assert.Equal("Offer 2027", saved.Subject)
        Assert.Equal("anna@example.com", saved.MailFrom)
        Assert.True(Directory.GetFiles(Path.Combine(Home, "server", "binaries"), "*", SearchOption.AllDirectories).Any(Function(binary) File.ReadAllText(binary).Contains("Please find our offer.")))
        Explorer.Select(mail)
        Assert.False(CBool(Host.Callback("GetEnabled", "GALNENIXMailSaveRibbon")))
        Assert.True(CBool(Host.Callback("GetEnabled", "GALNENIXMailViewRibbon")))
    End Sub

End Class
