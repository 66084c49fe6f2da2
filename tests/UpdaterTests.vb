' Each test writes the version the server reports and the local version and address settings, then
' runs the updater's Main with user and password arguments, answering every dialog with No. The
' dialog texts it gets back and the shared message log show whether an update was offered and how
' far the run got. The files are written before Main runs because Main reads them.
Imports System.Windows.Forms
Imports Calvetro.Updater.OA

Public Class UpdaterTests
    Inherits StandInTests

    Private Shared Function RunUpdater(ByVal localVersion As String, ByVal serverVersion As String, ByVal url As String) As List(Of String)
        File.WriteAllText(Server.DataFile("addin-version.txt"), serverVersion)
        WriteSettings("OA_Version", localVersion, "OA_DefaultWebSite", url)
        Return AnswerDialogs(Sub() Main.Main({"/u:jdoe", "/p:secret"}), DialogResult.No)
    End Function

    <Fact>
    Public Sub OffersUpdateOnlyWhenTheServerIsNewer()
        Assert.StartsWith("Synergy Office Integration: ", Assert.Single(RunUpdater("5.9.0", "5.10.0", Server.BaseUrl)))
        Assert.Empty(RunUpdater("5.10.0", "5.10.0", Server.BaseUrl))
        Assert.Equal("Program terminated.", Main.MessageLog(Main.MessageLog.Count - 1))
    End Sub

    <Fact>
    Public Sub ComparesVersionsNumberByNumber()
        Assert.Single(RunUpdater("5.1.9", "5.10.0", Server.BaseUrl))
        ' Versions compare part by part as numbers: against 5.9.1, 5.10.0 is newer because 10 is
        ' above 9, so nothing is offered, where a plain text comparison would rank 5.10.0 lower
        ' and offer an update.
        Assert.Empty(RunUpdater("5.10.0", "5.9.1", Server.BaseUrl))
    End Sub

    <Fact>
    Public Sub LogsAnUnreachableServer()
        ' The address is a local port that nothing is expected to answer, so no dialog appears and
        ' the log stops before the update check.
        Assert.Empty(RunUpdater("5.9.0", "5.10.0", "http://127.0.0.1:" & FreePort() & "/"))
        Assert.Equal({"Reading XML...", "Reading URL..."}, Main.MessageLog.Cast(Of String).Take(2))
        Assert.DoesNotContain("Checking Update...", Main.MessageLog.Cast(Of String))
        Assert.Equal(4, Main.MessageLog.Count)
    End Sub

End Class
