Imports System.IO
Imports System.Reflection
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Globalization
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Personalization

''' <summary>
''' What every add-in shares: the user's settings, the captions, the signed-in resource, the log,
''' sign-in, and the images of this library.
''' </summary>
Public Module OfficeCore

    Private ReadOnly _setting As New OfficeSettings()
    Private ReadOnly _term As New OfficeTerm()
    Private ReadOnly _resource As New OfficeResource()
    Private _log As Logger

    ''' <summary>The shared images, by name, once LoadSharedImageResources has filled them in.</summary>
    Public imageListSharedResources As New ImageList() With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}

    Public ReadOnly Property Setting As OfficeSettings
        Get
            Return _setting
        End Get
    End Property

    Public ReadOnly Property Term As OfficeTerm
        Get
            Return _term
        End Get
    End Property

    Public ReadOnly Property Resource As OfficeResource
        Get
            Return _resource
        End Get
    End Property

    ''' <summary>The trace log in the data folder; it writes only when the Debug setting is on.</summary>
    Public ReadOnly Property Log As Logger
        Get
            If _log Is Nothing Then _log = New Logger(Path.Combine(ApplicationRuntime.ApplicationDataDirectory, Logger.DefaultFilename), True)
            Return _log
        End Get
    End Property

    ''' <summary>Raised once DoLogIn has signed the user in and read the settings, which the menus show.</summary>
    Public Event SignedIn()

    Public Function IsCurrentUserLogedIn() As Boolean
        Return ApplicationContext.Current IsNot Nothing AndAlso ApplicationContext.Current.User IsNot Nothing AndAlso ApplicationContext.Current.User.IsAuthenticated
    End Function

    ''' <summary>
    ''' Signs the user in on the server (customUrl, or the default web site): silently with the
    ''' stored profile where the mode allows, else through the sign-in form. After sign-in the
    ''' user's settings are read.
    ''' </summary>
    Public Function DoLogIn(Optional ByVal mode As LoginMode = LoginMode.Normal, Optional ByVal customUrl As String = "") As Boolean
        If IsCurrentUserLogedIn() Then Return True
        If mode = LoginMode.CheckUserIsAuthenticated Then Return False
        If ApplicationContext.Current Is Nothing Then ApplicationRuntime.CreateCurrentContext(Of OfficeApplicationContext)()

        Dim signedIn As Boolean
        Using login As New CalvetroLogin(customUrl)
            signedIn = login.AuthenticateUser(Setting.LastUsedUserName(""), String.Empty, True, True, mode <> LoginMode.LoginInSilent)
            If Not signedIn AndAlso mode = LoginMode.Normal Then signedIn = (login.ShowDialog() = DialogResult.OK)
        End Using
        If signedIn Then
            ' The web sites signed in to make the web sites history that the office settings list.
            Setting.LastUsedWebsite = ApplicationContext.Current.ServerUrl
            Setting.Load(GetUserSettingsFrom.Smart, True)
            RaiseEvent SignedIn()
        End If
        Return signedIn
    End Function

    ''' <summary>The major version of an Office version string: "16.0.4266" gives 16.</summary>
    Public Function GetOfficeApplicationMajorVersion(ByVal version As String) As Integer
        Return CInt(Val(version.Split("."c)(0)))
    End Function

    ''' <summary>
    ''' The folder for files made while saving or opening documents, under the temp folder, with its
    ''' trailing separator: callers append a file name to it.
    ''' </summary>
    Public Function GetDocumentTemporarySavePath(Optional ByVal subFolder As String = "") As String
        Dim folder As String = Path.Combine(ApplicationRuntime.ApplicationTempDirectory, "BrimeDor.Office", subFolder)
        Directory.CreateDirectory(folder)
        Return folder.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
    End Function

    ''' <summary>
    ''' An image of this library by name ("QuickSave", "View_Large", "setupicon.ico"), from the
    ''' Images resources (blank where the art is missing).
    ''' </summary>
    Public Function GetResourceBitmap(ByVal name As String) As Bitmap
        If String.IsNullOrEmpty(Path.GetExtension(name)) Then name &= ".png"
        Using stream As Stream = GetType(OfficeCore).Assembly.GetManifestResourceStream("BrimeDor.Office.Images." & name)
            If Path.GetExtension(name) = ".ico" Then Return New Icon(stream).ToBitmap()
            Return New Bitmap(stream)
        End Using
    End Function

    ''' <summary>The image a ribbon callback shows for an icon name.</summary>
    Public Function GetImageForIcon(ByVal name As String) As Bitmap
        Return GetResourceBitmap(name)
    End Function

    ''' <summary>Fills imageListSharedResources with the shared images, keyed by name.</summary>
    Public Sub LoadSharedImageResources()
        imageListSharedResources.Images.Clear()
        For Each sharedImage As PropertyInfo In GetType(My.Resources.SharedImages).GetProperties(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            If sharedImage.PropertyType Is GetType(Bitmap) Then imageListSharedResources.Images.Add(sharedImage.Name, CType(sharedImage.GetValue(Nothing, Nothing), Bitmap))
        Next
    End Sub

    Public Function GetSharedResourceBitmap(ByVal name As String) As Image
        If imageListSharedResources.Images.Count = 0 Then LoadSharedImageResources()
        Return imageListSharedResources.Images(name)
    End Function

    ''' <summary>
    ''' Takes into the local data folder the settings files that the roaming folder holds in a
    ''' newer copy (the other way round from FileUtil.UpdateRoamingFolder).
    ''' </summary>
    Public Sub UpdateRoamingLocal()
        Dim roaming As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Calvetro Synergy Enterprise\Client")
        If Not Directory.Exists(roaming) Then Return
        For Each roamingFile As String In Directory.GetFiles(roaming, "BrimeDor.Office.*")
            Dim localFile As String = Path.Combine(ApplicationRuntime.ApplicationDataDirectory, Path.GetFileName(roamingFile))
            If Not File.Exists(localFile) OrElse File.GetLastWriteTime(roamingFile) > File.GetLastWriteTime(localFile) Then File.Copy(roamingFile, localFile, True)
        Next
    End Sub

    ''' <summary>Reads the settings files, taking newer roaming copies first.</summary>
    Public Sub LoadGALNENIXOfficeSettings()
        UpdateRoamingLocal()
        Setting.Load(GetUserSettingsFrom.File, True)
    End Sub

    ''' <summary>True once the configuration wizard has set this machine up (OA_ClientPreRequisites = 1).</summary>
    Public Function IsClientPreRequisiteCompleted() As Boolean
        Return CStr(Setting.Value("OA_ClientPreRequisites", "0")) = "1"
    End Function

    ''' <summary>Starts the configuration wizard beside this library; onlyWhenNeeded skips it once set up.</summary>
    Public Sub LaunchConfigWizard(ByVal onlyWhenNeeded As Boolean)
        If onlyWhenNeeded AndAlso IsClientPreRequisiteCompleted() Then Return
        Process.Start(Path.Combine(ApplicationRuntime.ApplicationDirectory, "SOIConfWizard.exe"))
    End Sub

    ''' <summary>The captions of the user's language (OfficeCore.Term).</summary>
    Public Class OfficeTerm

        ''' <summary>The caption of the term, or text when there is none.</summary>
        Public Function [String](ByVal id As Object, ByVal text As String) As String
            Return TermManager.GetString(Convert.ToString(id), text)
        End Function

        ''' <summary>A caption and its suffix, each by term: ConstructTerm(1340, "Discount", 0, "%").</summary>
        Public Function ConstructTerm(ByVal termId As Object, ByVal caption As String, ByVal suffixTermId As Object, ByVal suffixCaption As String) As String
            Return [String](termId, caption) & [String](suffixTermId, suffixCaption)
        End Function

    End Class

    ''' <summary>The signed-in resource, as the server's profile settings describe it (OfficeCore.Resource).</summary>
    Public Class OfficeResource

        ''' <summary>The licence the server gives the user; none when it gives none.</summary>
        Public ReadOnly Property UserLicenseType As UserLicenseType
            Get
                Return CType(CInt(Setting.Value(Constants.SETTING_USER_LICENSE_TYPE, 0)), UserLicenseType)
            End Get
        End Property

        Public ReadOnly Property ResourceID As Integer
            Get
                Return CInt(Setting.Value(Constants.SETTING_RESOURCE_ID, 0))
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return CStr(Setting.Value(Constants.SETTING_RESOURCE_FULLNAME, String.Empty))
            End Get
        End Property

        Public ReadOnly Property IsAdmin As Boolean
            Get
                Return CBool(Setting.Value(Constants.SETTING_IS_ADMIN, False))
            End Get
        End Property

        Public Function IsUserInRole(ByVal role As UserRole) As Boolean
            Select Case role
                Case UserRole.HR : Return CBool(Setting.Value(Constants.SETTING_IS_HR_ROLE, False))
                Case UserRole.HRAssistant : Return CBool(Setting.Value(Constants.SETTING_IS_AHR_ROLE, False))
                Case Else : Return CBool(Setting.Value(Constants.SETTING_IS_GM_ROLE, False))
            End Select
        End Function

        ''' <summary>Whether the user may use the function, by its number (IsFunc160, ...).</summary>
        Public Function CheckFunction(ByVal right As FunctionRight) As Boolean
            Return CBool(Setting.Value("IsFunc" & CInt(right), False))
        End Function

    End Class

End Module
