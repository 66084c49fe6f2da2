' Signs in through CoreTests.SignIn at the start of each test, then reads portal data through the
' core's business layers, data layers and Tools helpers and checks it against fixed values. Tests
' that need a document save a new one first and query it by the number the save returned, so they
' don't depend on numbers used elsewhere in the run. The check-out test switches the signed-in
' user partway through and collects the dialogs shown, so a modal refusal message can't stall the
' run.
Imports System.Xml.Linq
Imports BrimeDor.Office
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.OfficeModel.AccountOpportunityModel
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.Personalization

''' <summary>The server's portal pages, read through the core's own callers.</summary>
Public Class PortalTests
    Inherits StandInTests

    <Fact>
    Public Sub AgendaSettingsGiveTheExchangeVersionAndRequestTypes()
        CoreTests.SignIn()
        ' The assertions below read the settings file from disk, not the in-memory settings, so
        ' this load has to write the agenda values into BrimeDor.Office.Settings.xml in the client
        ' data folder.
        OfficeCore.Setting.Load(GetUserSettingsFrom.AGMSetting, False)
        ' Each setting is an sd element named by its n attribute; Single fails the test if a name
        ' is missing or appears twice.
        Dim settings = XDocument.Load(Path.Combine(ClientDataFolder, "BrimeDor.Office.Settings.xml")).Root.Elements("sd")
        Assert.Equal("15.1", settings.Single(Function(sd) sd.@n = "OA_ExchangeServerVersion").Value)
        Assert.Equal("1@#1@#1@#2@#2@#15.1", settings.Single(Function(sd) sd.@n = "OA_RequestTypeSetting").Value)
    End Sub

    <Fact>
    Public Sub ReadsAnOpportunityWithItsAccount()
        CoreTests.SignIn()
        ' Id 41 exists and 99 doesn't, and a missing id gives Nothing rather than an exception.
        Dim opportunity As AccountOpportunityData = AccountOpportunityBusinessLayer.RetrieveAccountOpportunityById(41)
        Assert.Equal("OPP-041", opportunity.Code)
        Assert.Equal(New Guid("3f2b8c1a-5d4e-4f60-9a7b-1c2d3e4f5a01"), opportunity.AccountID)
        Assert.Null(AccountOpportunityBusinessLayer.RetrieveAccountOpportunityById(99))
    End Sub

    <Fact>
    Public Sub FindsAnActiveContactByEmail()
        CoreTests.SignIn()
        Dim lookup As New ContactPersonDataLayer()
        Dim contact As ContactPersonData = lookup.Retrieve("Karel.Bakker@acme.example", Server.BaseUrl)
        Assert.Equal("Karel Bakker", contact.FullName)
        Assert.Equal("ACME", contact.AccountCode)
        Assert.Equal("Acme Corporation", contact.AccountName)
        ' A second lookup asks the same server.
        Assert.Equal("Maria Vos", lookup.Retrieve("maria.vos@acme.example").FullName)
        ' Lotte Peeters is an inactive contact.
        Assert.Null(New ContactPersonDataLayer().Retrieve("lotte.peeters@globex.example", Server.BaseUrl))
    End Sub

    <Fact>
    Public Sub TellsWhetherADocumentExistsByItsNumber()
        CoreTests.SignIn()
        ' The number comes from the save result, so these checks hold whatever numbers earlier
        ' tests have used.
        Dim saved As DocumentData = DocumentBusinessLayer.SaveAsNewDocument(New DocumentData With {.Type = 2, .Subject = "Offer"})
        Assert.True(Tools.IsDocumentExist(Server.BaseUrl, CStr(saved.DocumentNumber)))
        ' The same number with DocumentTypeID 1 is reported as missing, because the document was
        ' saved as type 2: a given type is matched too.
        Assert.False(Tools.IsDocumentExist(Server.BaseUrl, CStr(saved.DocumentNumber), DocumentTypeID:="1"))
        ' Adding 1000 gives a number that no save in this run is expected to reach.
        Assert.False(Tools.IsDocumentExist(Server.BaseUrl, CStr(saved.DocumentNumber + 1000)))
    End Sub

    <Fact>
    Public Sub KeepsTheRecentlyUsedTypesOfEverySave()
        CoreTests.SignIn()
        ' More saves than the connections that the client keeps open to one server.
        For typeID As Integer = 1 To 4
            Tools.SetRecentUsedDocumentType(Tools.OfficeApplicationType.Word, typeID, "Type " & typeID, Server.BaseUrl)
        Next
        ' Single requires exactly one recent-types file for Word, and it must hold the fourth
        ' save.
        Assert.Contains("Type 4", File.ReadAllText(Directory.GetFiles(Server.DataFile("recent"), "*DOCUMENTTYPE-MSWord.xml").Single()))
    End Sub

    <Fact>
    Public Sub ChecksOutAContractOnlyForOneUser()
        CoreTests.SignIn()
        Dim saved As DocumentData = DocumentBusinessLayer.SaveAsNewDocument(New DocumentData With {.Type = 4, .Subject = "Service contract"})
        ' After the first user's check-out, IsAllowToCheckIn reports that this user holds the
        ' document.
        Tools.CheckOutDocument(Server.BaseUrl, saved.DocumentNumber)
        Assert.True(Tools.IsAllowToCheckIn)

        ' A second user on the same server turns the next check-out into a conflict.
        Assert.True(ApplicationContext.Current.AuthenticateUser(Server.BaseUrl, "CORP\asmith", "p@ss", False))
        ' AnswerDialogs closes each modal with OK and returns its caption and message text, so the
        ' refusal can be read instead of blocking.
        Dim messages = AnswerDialogs(Sub() Tools.CheckOutDocument(Server.BaseUrl, saved.DocumentNumber), Windows.Forms.DialogResult.OK)
        Assert.False(Tools.IsAllowToCheckOut)
        Dim message As String = Assert.Single(messages)
        ' The message names the user who holds the check-out, here the full name of the first
        ' sign-in.
        Assert.Contains("John Doe", message)
        ' "Not allowed!", the check-out date and the user each stand on a line of their own.
        Assert.Equal(3, message.Split({vbNewLine}, StringSplitOptions.None).Length)
    End Sub

End Class
