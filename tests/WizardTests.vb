' These tests drive the configuration wizard form as a user would, by finding its controls by
' name, filling them in and clicking its buttons. They then read back the settings XML and the
' server profiles file to see what the wizard wrote. RunWizard first resets both files to known
' values, then moves from the welcome page to the address page and submits the credentials. A good
' check is completed by calling the form's private timer handler. A failed check is read from the
' error label, and the files must still hold their starting values.
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports BrimeDor.Office.Client.Security
Imports BrimeDor.Office.Client.Utils
Imports Calvetro.SOI.Diag
Imports SOIConfWizard

Public Class WizardTests
    Inherits StandInTests

    Private Shared ReadOnly SettingsFile As String = Path.Combine(ClientDataFolder, "BrimeDor.Office.Settings.xml")
    Private Shared ReadOnly ProfilesFile As String = Path.Combine(ClientDataFolder, "BrimeDor.Office.ServerProfiles.db")

    ''' <summary>Walks the wizard from Welcome through the address page with these credentials, and lets its check time out.</summary>
    Private Shared Function RunWizard(ByVal userName As String, ByVal password As String) As Form
        ' These starting values differ from what a good check writes, so a failed check can be
        ' seen leaving the old address and prerequisites flag in place.
        WriteSettings("OA_DefaultWebSite", "http://old.example/", "OA_FirstTimeRun", "1", "OA_ClientPreRequisites", "0")
        ' The profiles file is deleted so that finding it afterwards proves the wizard saved a
        ' profile.
        File.Delete(ProfilesFile)
        Dim wizard As New frmWizard()
        wizard.Show()
        ' Single throws when a name matches no control or several, so a renamed control fails the
        ' test here.
        Dim find = Function(name As String) wizard.Controls.Find(name, True).Single()
        Assert.Equal("", find("lblHeader").Text)
        DirectCast(find("btnNext"), Button).PerformClick()
        find("txtUrl_WebAdd").Text = Server.BaseUrl
        find("txtUrl_Username").Text = userName
        find("txtUrl_Password").Text = password
        DirectCast(find("chkUrl_RememberMe"), CheckBox).Checked = True
        DirectCast(find("btnNext"), Button).PerformClick()
        Return wizard
    End Function

    Private Shared Function Setting(ByVal name As String) As String
        ' Each setting is an sd element with its name in attribute n and its value as text; Single
        ' throws if the setting is missing or repeated.
        Return XDocument.Load(SettingsFile).Root.Elements("sd").Single(Function(sd) sd.@n = name).Value
    End Function

    <Fact>
    Public Sub AGoodCheckWritesTheSettingsAndTheServerProfile()
        Dim wizard As Form = RunWizard("jdoe", "secret")
        ' The private tick handler is called by reflection so that its step runs now; if the
        ' handler is renamed, GetMethod returns Nothing and Invoke throws.
        wizard.GetType().GetMethod("Timer1_Tick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(wizard, {Nothing, EventArgs.Empty})
        wizard.Close()
        Assert.Equal(Server.BaseUrl, Setting("OA_DefaultWebSite"))
        Assert.Equal("1", Setting("OA_ClientPreRequisites"))
        Assert.Equal("15.1", Setting("OA_ExchangeServerVersion"))
        ' The saved profile signs an add-in in (at the address without its trailing slash), on the server's pages and services alike.
        Client.ApplicationRuntime.CreateCurrentContext(Of Client.OfficeApplicationContext)()
        OfficeCore.Setting.Load(Personalization.GetUserSettingsFrom.File, True)
        Assert.True(Client.ApplicationContext.Current.AuthenticateUser(OfficeCore.Setting.DefaultWebSite(False), "", True))
        Assert.Equal("jdoe", Client.ApplicationContext.Current.User.UserName)
        Assert.NotNull(MetadataServiceUtil.Retrieve("DocumentManagement"))
    End Sub

    <Theory>
    <InlineData("jdoe", "wrong")>
    <InlineData("CORP\jdoe", "secret")>
    Public Sub WrongCredentialsAreReportedAndNothingIsWritten(ByVal userName As String, ByVal password As String)
        ' Neither case calls the timer handler, so the error label must already be showing when
        ' RunWizard returns.
        Dim wizard As Form = RunWizard(userName, password)
        Dim message As Control = wizard.Controls.Find("lblUrl_Error", True).Single()
        Assert.True(message.Visible)
        Assert.Equal("The user name or password is not correct.", message.Text)
        wizard.Close()
        Assert.Equal("http://old.example/", Setting("OA_DefaultWebSite"))
        Assert.Equal("0", Setting("OA_ClientPreRequisites"))
        Assert.False(File.Exists(ProfilesFile))
    End Sub

    <Fact>
    Public Sub RefusesAnAddressThatIsNoUrl()
        Dim diagnostics As New SOIDiagnostics("server/synergy", "jdoe", "secret", "jdoe")
        ' A missing address fails validation and records the Url error id rather than throwing.
        Assert.False(diagnostics.ValidateURL(Nothing))
        Assert.Equal(SOIDiagnostics.ErrorID.Url, diagnostics.ErrorMessageID)
    End Sub

End Class
