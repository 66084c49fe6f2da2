' Tests sign-in, the saved server profile and term loading through the application context. Each
' test first calls Context, which writes the settings and creates the shared current context only
' when none exists yet, so later tests reuse it. Sign-in is tried with a right and a wrong
' password, and against a port from FreePort where no server answers.
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Globalization
Imports BrimeDor.Office.Client.Security

''' <summary>002: signing in, the stored server profiles, and reading the server's pages.</summary>
Public Class ClientTests
    Inherits StandInTests

    Private Shared Function Context() As ApplicationContext
        ' WriteSettings runs on every call, ahead of the creation check, so the settings files
        ' exist before the first context is built.
        WriteSettings()
        If ApplicationContext.Current Is Nothing Then ApplicationRuntime.CreateCurrentContext(Of OfficeApplicationContext)()
        Return ApplicationContext.Current
    End Function

    <Fact>
    Public Sub SignsInOnlyWithTheServersPassword()
        Assert.Throws(Of InvalidUsernameOrPasswordException)(Function() Context().AuthenticateUser(Server.BaseUrl, "jdoe", "wrong", False))
        Assert.True(Context().AuthenticateUser(Server.BaseUrl, "jdoe", "secret", False))
        Assert.True(Context().User.IsAuthenticated)
        Assert.Equal(Server.BaseUrl, Context().ServerUrl)
    End Sub

    <Fact>
    Public Sub RefusesAnAddressThatIsNoServer()
        Assert.Throws(Of InvalidWebSiteException)(Function() Context().AuthenticateUser("http://127.0.0.1:" & FreePort() & "/", "jdoe", "secret", False))
    End Sub

    <Fact>
    Public Sub KeepsThePersistedServerProfile()
        ' The asserts below expect the domain prefix to be split off at the backslash, and persist
        ' True to keep the profile on disk.
        Assert.True(Context().AuthenticateUser(Server.BaseUrl, "CORP\asmith", "p@ss", True))
        Dim manager As New ServerProfileManager()
        manager.Load()
        Dim profile As ServerProfileSetting = manager.ServerProfiles(Server.BaseUrl)
        Assert.Equal("asmith", profile.User.UserName)
        Assert.Equal("CORP", profile.User.DomainName)
        Assert.True(profile.IsPersist)

        ' A settings file without the roaming folder setting leaves the profiles where they are.
        Dim settings As String = Path.Combine(ClientDataFolder, "BrimeDor.Office.Settings.xml")
        Dim withoutRoaming As XDocument = XDocument.Load(settings)
        ' Single throws unless exactly one sd element names the roaming folder setting.
        withoutRoaming.Root.Elements("sd").Single(Function(sd) sd.@n = "OA_UseRoamingFolder").Remove()
        withoutRoaming.Save(settings)
        ' Uses Current directly, because Context would call WriteSettings again and put the
        ' removed setting back.
        Assert.True(ApplicationContext.Current.AuthenticateUser(Server.BaseUrl, "jdoe", "secret", True))
    End Sub

    <Fact>
    Public Sub ReadsTheTermsOfTheLanguageFromTheServer()
        Assert.True(Context().AuthenticateUser(Server.BaseUrl, "jdoe", "secret", False))
        TermManager.SetLanguage("NL")
        TermManager.GetTermsFromServer(Server.BaseUrl)
        Assert.Equal("Verzoek", TermManager.GetString(16, "Request"))
        ' A term number with no translation falls back to the default text passed in.
        Assert.Equal("Not translated", TermManager.GetString(36361, "Not translated"))
        TermManager.SetLanguage("EN")
        ' After switching to EN, no terms are expected from file, so term 16 yields the passed
        ' default.
        Assert.False(TermManager.GetTermsFromFile())
        Assert.Equal("default", TermManager.GetString(16, "default"))
    End Sub

End Class
