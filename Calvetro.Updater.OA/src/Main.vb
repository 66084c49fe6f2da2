' Checks whether a newer add-in installer is available on a server and, if the user agrees,
' uninstalls the current package and opens the download page in a browser. Main parses
' command-line switches into shared fields. ReadXML then loads the local version and server
' address from a settings file, ReadURL asks the server for its version through Server.GetPage,
' and CheckVersion compares the two. These must run in that order, because each step reads shared
' fields set by the one before. Progress goes into MessageLog, which is written to a log file on
' exit, even after an exception.
Imports System.IO
Imports System.Environment
Imports System.AppDomain
Imports System.Xml
Imports System.Xml.XPath
Imports System.Windows.Forms
Imports Microsoft.VisualBasic


Public Class Main
    ''' <summary>
    ''' ServerURL gets a trailing slash before this is appended. The value already contains ".aspx",
    ''' so Server.GetPage requests it unchanged.
    ''' </summary>
    Public Const GetVersionPageURL As String = "docs/SysOfficeAddInVersions.aspx?MsiFileVersion=1"
    Public Const DownloadMSIPageURL As String = "docs/SysWordMergeInstalls.aspx?VIEW=OFFICEADDIN2007"
    Public Shared LocalMSIVersion As String
    Public Shared ServerURL As String
    Public Shared ServerMSIVersion As String
    ''' <summary>
    ''' Created at the start of Main. The Finally block writes one log line per entry.
    ''' </summary>
    Public Shared MessageLog As ArrayList = Nothing
    Private Shared _username As String
    Private Shared _password As String
    Private Shared _domain As String
    ''' <summary>
    ''' Stays zero when no /w: switch is given, which makes CheckVersion show a dialog with no owner
    ''' window.
    ''' </summary>
    Private Shared _parentWindowHandle As IntPtr

    ''' <summary>
    ''' The main entry point for the application.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main(ByVal args As String())

        Dim dtStart As DateTime = DateTime.Now

        Try
            MessageLog = New ArrayList()
            ' GetUpperBound(0) is -1 for an empty array, so running with no arguments skips
            ' parsing.
            If args.GetUpperBound(0) >= 0 Then
                For Each arg In args
                    ' Each switch is a three-character prefix compared case-insensitively, so
                    ' "/D:CORP" sets _domain to "CORP". Unknown prefixes are ignored, and a
                    ' repeated switch overwrites the earlier value.
                    Select Case arg.Substring(0, 3).ToLower()
                        Case "/u:"
                            _username = arg.Substring(3, Len(arg) - 3)
                        Case "/p:"
                            _password = arg.Substring(3, Len(arg) - 3)
                        Case "/d:"
                            _domain = arg.Substring(3, Len(arg) - 3)
                        Case "/w:"
                            ' The handle is expected as a decimal integer.
                            _parentWindowHandle = CType(CLng(arg.Substring(3, Len(arg) - 3)), IntPtr)
                    End Select
                Next arg
            End If

            MessageLog.Add("Reading XML...")
            ReadXML()
            MessageLog.Add("Reading URL...")
            ReadURL()
            MessageLog.Add("Checking Update...")
            CheckVersion()

        Catch ex As Exception
            ' Only the message is logged, and any remaining steps are skipped.
            MessageLog.Add(ex.Message)

        Finally
            MessageLog.Add("Program terminated.")

            ' The log is named after the application and overwritten on each run, because the
            ' append flag is False.
            Dim logFile As String = Path.Combine(GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), System.AppDomain.CurrentDomain.SetupInformation.ApplicationName + ".log")
            Dim sw As StreamWriter = New StreamWriter(logFile, False)
            For Each line As String In MessageLog
                sw.WriteLine(line)
            Next
            sw.Close()
        End Try

    End Sub

    Private Shared Sub ReadXML()
        ' The per-user folder is the default. The shared folder replaces it only when it already
        ' holds the settings file.
        Dim appDataFolder As String = Path.Combine(GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "Calvetro Synergy Enterprise\Client")
        Dim commonAppDataFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
        If Not String.IsNullOrEmpty(commonAppDataFolder) Then
            commonAppDataFolder = Path.Combine(commonAppDataFolder, "Calvetro Synergy Enterprise\Client")
        Else
            ' Used when no common application data path is available.
            commonAppDataFolder = Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "AppData")
        End If

        Dim publicFilesPath As String = Path.Combine(commonAppDataFolder, "BrimeDor.Office.Settings.xml")
        If File.Exists(publicFilesPath) Then
            appDataFolder = commonAppDataFolder
        End If

        Dim filename As String = Path.Combine(appDataFolder, "BrimeDor.Office.Settings.xml")

        Dim doc As XPathDocument = New XPathDocument(filename)
        Dim nav As XPathNavigator = doc.CreateNavigator()
        ' Takes the text of the first v child of the sd element whose n attribute matches.
        Dim nodes As XPathNodeIterator = nav.Select("/sdc/sd[@n='OA_Version']/v")
        nodes.MoveNext()
        LocalMSIVersion = nodes.Current.Value
        nodes = nav.Select("/sdc/sd[@n='OA_DefaultWebSite']/v")
        nodes.MoveNext()
        ServerURL = nodes.Current.Value
    End Sub

    Private Shared Sub ReadURL()
        Dim server As New Server(ServerURL, _domain, _username, _password, True)
        ServerMSIVersion = server.GetPage(GetVersionPageURL)
    End Sub

    Private Shared Sub CheckVersion()
        ' Version compares component by component as numbers, so "1.10.0" counts as newer than
        ' "1.9.5", which a plain string comparison would get wrong.
        If New Version(LocalMSIVersion) < New Version(ServerMSIVersion) Then
            Dim nw As NativeWindow = Nothing
            Dim text As String = "There is an update available. Do you want to download the latest version?"
            Dim caption As String = "Synergy Office Integration"
            Dim result As MsgBoxResult
            If CInt(_parentWindowHandle) <> 0 Then
                nw = New NativeWindow()
                nw.AssignHandle(_parentWindowHandle)
                ' Wrapping the caller's handle in a NativeWindow makes the dialog owned by that
                ' window. Button2 makes No the default answer.
                result = CType(MessageBox.Show(nw, text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2), MsgBoxResult)
            Else
                result = CType(MessageBox.Show(text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2), MsgBoxResult)
            End If
            If result = MsgBoxResult.Yes Then
                Dim link As String = ServerURL
                If Not link.EndsWith("/") Then link = link & "/"
                Dim proc As System.Diagnostics.Process = New System.Diagnostics.Process
                Try
                    With proc
                        .StartInfo.FileName = "msiexec"
                        ' Uninstalls the installed package by its product code. /qb- shows basic
                        ' progress UI without modal dialogs.
                        .StartInfo.Arguments = "/x {183B99EC-EF7E-46ac-ACA0-28D06BEE1604} /qb-"
                        .Start()
                        ' Waiting here ensures the download page opens only after the uninstall
                        ' has finished.
                        .WaitForExit()
                        .Close()
                    End With
                Catch ex As Exception
                    MessageBox.Show("Uninstall not successful.", "Error", MessageBoxButtons.OK)
                End Try
                ' Runs even when the uninstall failed. For example, a server address "srv" becomes
                ' "srv/docs/SysWordMergeInstalls.aspx?VIEW=OFFICEADDIN2007".
                Process.Start(link + DownloadMSIPageURL)
            End If
            If Not nw Is Nothing Then
                ' ReleaseHandle detaches the wrapper without destroying the caller's window.
                nw.ReleaseHandle()
            End If
        End If

    End Sub

End Class
