' Builds and maintains the user's profile settings from several sources and exposes them to the
' rest of the client. SynchronizeSettings picks the source: an encrypted per-user cache file, the
' profile web service, a choice between those two, or a server action whose result is written into
' the shared Settings.xml. The choice between cache and service depends on whether the cache
' matches the current server, domain and user. Every source is merged into one ProfileSettings
' held in _settingUser, and the template getters read from it. After each server fetch, the cache
' file is rewritten with its key and initial vector stored around the ciphertext, so the next read
' can decrypt it.
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.ApplicationRuntime
Imports BrimeDor.Office.Client.Globalization
Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports TermManager = BrimeDor.Office.Client.Globalization.TermManager
Imports System.Net
Imports System.IO
Imports System.Text

Namespace Personalization

    Public Class ProfileManager
        ''' <summary>
        ''' Shared configuration file, located through CheckSettingFile in the local data directory
        ''' or the common application data folder.
        ''' </summary>
        Private Const SETTING_FILENAME As String = "BrimeDor.Office.Settings.xml"
        ''' <summary>
        ''' Encrypted cache of the settings last fetched from the profile service, written by
        ''' UpdateSettingsToFile and read by RetrieveUserSettingsFromFile.
        ''' </summary>
        Private Const USERSETTING_FILENAME As String = "BrimeDor.Office.UserSettings.db"

        '#Region "User Setting defined by admin"

        Private _settingUser As ProfileSettings
        ''' <summary>
        ''' Reset to Nothing each time settings are merged from Settings.xml.
        ''' </summary>
        Private _customWebSiteUser As List(Of String)

        '#End Region

        Private Const _recentUsedType = 5

        ''' <summary>
        ''' Maps each recent-used template type to the setting whose value holds that type's list.
        ''' Types without a mapping return Nothing.
        ''' </summary>
        Default Friend ReadOnly Property RecentUsedTypeTemplate(ByVal TemplateType As MostRecentUsedDefaultType) As Dictionary(Of String, String)
            Get
                Select Case TemplateType
                    Case MostRecentUsedDefaultType.Email
                        Return Me.GetMRUTemplate(TemplateType, "OA_Email_MRU_Template")
                    Case MostRecentUsedDefaultType.Agenda
                        Return Me.GetMRUTemplate(TemplateType, "OA_Agenda_MRU_Template")
                    Case MostRecentUsedDefaultType.MSWord
                        Return Me.GetMRUTemplate(TemplateType, "OA_MSWord_MRU_Template")
                    Case MostRecentUsedDefaultType.MSExcel
                        Return Me.GetMRUTemplate(TemplateType, "OA_MSExcel_MRU_Template")
                    Case MostRecentUsedDefaultType.MSPowerPoint
                        Return Me.GetMRUTemplate(TemplateType, "OA_MSPowerPoint_MRU_Template")
                    Case Else
                        Return Nothing
                End Select
            End Get
        End Property

        ''' <summary>
        ''' A known TypeID yields defaults parsed from its stored XML, and an unknown one yields
        ''' fresh, empty User defaults. The cast to QuickSaveDefaultType keeps the underlying
        ''' number, so the two enums must agree by value.
        ''' </summary>
        Default Friend ReadOnly Property RecentUsedTypeTemplate(ByVal TemplateType As MostRecentUsedDefaultType, ByVal TypeID As String) As ProfileDefaultSettings
            Get
                Dim MruTemplates = Me.RecentUsedTypeTemplate(TemplateType)
                If MruTemplates Is Nothing Then
                    Return Nothing
                Else
                    If MruTemplates.ContainsKey(TypeID) Then
                        Return New ProfileDefaultSettings(MruTemplates.Item(TypeID))
                    Else
                        Return New ProfileDefaultSettings(OfficeSettingType.User, CType(TemplateType, QuickSaveDefaultType))
                    End If
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the merged settings object itself, so callers see any later merge.
        ''' </summary>
        Friend ReadOnly Property Setting As ProfileSettings
            Get
                Return _settingUser
            End Get
        End Property

        Private ReadOnly Property DefaultWebSite() As String
            Get
                Return CStr(Me._settingUser("OA_DefaultWebSite"))
            End Get
        End Property

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Synchronizes the web site's setting to BrimeDor.Office.Client.ProfileManager
        ''' </summary>
        ''' <param name="loadSettingsXml">Indicates whether to fill the setting from Setting file</param>
        ''' <remarks></remarks>
        Friend Sub SynchronizeSettings(ByVal mode As GetUserSettingsFrom, Optional ByVal loadSettingsXml As Boolean = False)

            Select Case mode
                ' Loads the encrypted cache if present. Its True/False result is not checked, so a
                ' missing cache leaves _settingUser as it was.
                Case GetUserSettingsFrom.File
                    '   RetrieveUserSettingFromFile() has return value 
                    Me.RetrieveUserSettingsFromFile()
                    ' Terms are loaded from file whether or not the cached settings were found.
                    TermManager.GetTermsFromFile()

                ' Always refetches from the profile service, rewrites the encrypted cache, and
                ' reloads terms from the default web site.
                Case GetUserSettingsFrom.Server
                    ProfileServiceUtil.Reset()
                    Me.RetrieveUserSettingsFromServer()

                    'Remove come client specific flag value
                    ApplicationRuntime.Cache.Remove("_SessionCookie")
                    TermManager.SetLanguage(OfficeCore.Setting.Language)
                    TermManager.GetTermsFromServer(OfficeCore.Setting.DefaultWebSite)

                Case GetUserSettingsFrom.Smart
                    ' A cache counts as usable only when its stored server URL, domain and user
                    ' name match the current ones. This call reads _settingUser, so settings must
                    ' already be loaded.
                    Dim isValid = Me.IsValidUserSettings
                    ' Refetches when the cache belongs to another server or user, or when the
                    ' cache file is missing. With checkFileExistsOnly set, CheckSettingFile
                    ' returns Nothing instead of copying a file.
                    If Not isValid OrElse CheckSettingFile(USERSETTING_FILENAME, True) Is Nothing Then
                        Me.RetrieveUserSettingsFromServer()
                    End If

                    ' Terms come from the server when the cache was invalid or the local term file
                    ' could not be loaded. OrElse skips the file read when the cache is invalid.
                    If Not isValid OrElse Not TermManager.GetTermsFromFile() Then
                        TermManager.GetTermsFromServer(OfficeCore.Setting.DefaultWebSite)
                    End If

                ' Fetches the AGMACTION result from the default web site, writes its version field
                ' and its full text into Settings.xml, then merges that file into _settingUser.
                Case GetUserSettingsFrom.AGMSetting
                    Const ConcatenationChar = "@#"
                    ' Zero-based position of the version field after the response is split on
                    ' ConcatenationChar.
                    Const versionIndex = 5
                    Dim version As String
                    Dim reader As StreamReader
                    Dim response As HttpWebResponse
                    Dim AGMSetting As String
                    Dim baseURL = OfficeCore.Setting.DefaultWebSite
                    ' Normalizes the base URL so the relative page path follows a single slash.
                    If Not baseURL.EndsWith("/") Then baseURL &= "/"
                    Dim strURL As String = baseURL & "docs/DocXMLWordMerge.aspx?Topic=AGMACTION"

                    response = WebUtil.Send(strURL)
                    reader = New StreamReader(response.GetResponseStream)
                    AGMSetting = reader.ReadToEnd()
                    response.Close()

                    If Not String.IsNullOrEmpty(AGMSetting) Then
                        Dim settingFile As String
                        Dim xmlDocSettings As New Xml.XmlDocument
                        Dim settingFolder = ApplicationRuntime.ApplicationDataDirectory
                        settingFile = CheckSettingFile(SETTING_FILENAME, False, True)
                        If Not String.IsNullOrEmpty(settingFile) Then   ' Update version information to Setting.xml
                            ' VB's Split treats the whole two-character string as the delimiter,
                            ' so for a response "a@#b@#c@#d@#e@#f" the version is "f". A response
                            ' with fewer than six fields throws here.
                            version = Split(AGMSetting, ConcatenationChar)(versionIndex)

                            xmlDocSettings.Load(settingFile)
                            ' The XPath follows the serializer's layout: an sd element whose n
                            ' attribute names the setting, with the value in its v child. Both
                            ' nodes must already exist in the file, or this line throws.
                            xmlDocSettings.DocumentElement.SelectSingleNode("sd[@n='OA_ExchangeServerVersion']/v").InnerText = version
                            xmlDocSettings.DocumentElement.SelectSingleNode("sd[@n='OA_RequestTypeSetting']/v").InnerText = AGMSetting
                            xmlDocSettings.Save(settingFile)
                            FileUtil.UpdateRoamingFolder(settingFolder, SETTING_FILENAME)
                        End If
                    End If
                    ' Runs even when the server returned nothing, so the current Settings.xml is
                    ' merged into _settingUser on every AGM call.
                    Me.RetrieveAGMSettingsFromFile()
            End Select

            ' Settings.xml is merged last, so its values override any same-named values loaded by
            ' the mode above.
            If loadSettingsXml Then
                Me.RetrieveSettingsFromFile()
                Try
                    ' CBool of a missing setting gives False, so this branch applies only when the
                    ' hosted flag is set and no default web site is configured. A local
                    ' Settings.xml is then created from the common copy if none exists, and any
                    ' failure is ignored.
                    If CBool(_settingUser("OA_HostedEnvironment")) AndAlso _
                        String.IsNullOrEmpty(CStr(_settingUser("OA_DefaultWebSite"))) Then
                        Dim settingFolder = ApplicationRuntime.ApplicationDataDirectory
                        Dim settingFilename As String = System.IO.Path.Combine(settingFolder, SETTING_FILENAME)
                        If Not IO.File.Exists(settingFilename) Then
                            Me.CheckSettingFile(SETTING_FILENAME)
                        End If
                    End If
                Catch ex As Exception

                End Try

            End If

        End Sub


        ''' <summary>
        ''' The stored URL is given a trailing slash before the comparison, so the current URL must
        ''' end with a slash to match. A missing stored URL fails the check.
        ''' </summary>
        Private Function IsValidUserSettings() As Boolean
            Dim compareServerUrl As String
            Dim currentServerUrl As String
            Dim currentDomainName As String = ApplicationContext.Current.User.DomainName
            Dim currentUserName As String = ApplicationContext.Current.User.UserName

            currentServerUrl = OfficeCore.Setting.DefaultWebSite(True)

            compareServerUrl = CStr(Me._settingUser("GALNENIXUrl"))

            If compareServerUrl IsNot Nothing Then
                If Not compareServerUrl.EndsWith("/") Then compareServerUrl += "/"
                If currentServerUrl = compareServerUrl AndAlso _
                   Me._settingUser("Domain") = currentDomainName AndAlso _
                   Me._settingUser("Username") = currentUserName Then
                    Return True
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Fetches into _settingUser, persists the encrypted cache, then refreshes the cached date
        ''' format and the term language from OfficeCore.Setting.
        ''' </summary>
        Private Sub RetrieveUserSettingsFromServer()
            Me.RetrieveSettingsFromProfileService()
            Me.UpdateSettingsToFile()

            ApplicationRuntime.Cache.Item("DateFormat") = OfficeCore.Setting.DateFormat
            TermManager.SetLanguage(OfficeCore.Setting.Language)
        End Sub

        ''' <summary>
        ''' Read from the cache file and reused when it is written back, so a cache keeps the same
        ''' key and vector across saves. New values are generated only when none were read.
        ''' </summary>
        Private _initialVector As String
        Private _key As String

        ''' <summary>
        ''' The file layout is 32 key characters, then the ciphertext, then 32 vector characters,
        ''' with each GUID stored without hyphens. Returns False when the file is absent. On any
        ''' failure the file is deleted, so Smart mode will fetch from the server next time.
        ''' </summary>
        Private Function RetrieveUserSettingsFromFile() As Boolean
            Dim sourceFile As String = ""

            Try
                sourceFile = CheckSettingFile(USERSETTING_FILENAME, True)
                If sourceFile Is Nothing Then
                    Return False
                End If
                Dim reader As New StreamReader(sourceFile, Encoding.UTF8)
                Dim settingValue As String = reader.ReadToEnd
                reader.Close()

                ' Example: a 100-character file gives the key from characters 1 to 32, the
                ' ciphertext from 33 to 68 (100 - 64 = 36 characters) and the vector from 69 to
                ' 100. A file shorter than 64 characters makes Mid's length negative, which throws
                ' and so deletes the file.
                _initialVector = FormatStrippedGuidString(Strings.Right(settingValue, 32))
                _key = FormatStrippedGuidString(Strings.Left(settingValue, 32))
                settingValue = Strings.Mid(settingValue, 33, Len(settingValue) - 64)
                settingValue = BrimeDor.Office.Client.Security.Cryptography.Crypt.Decrypt(settingValue, _initialVector, _key)

                ' Fill value to toolbox setting
                Me._settingUser = ConstructSettingDictionary(settingValue)

                ApplicationRuntime.Cache.Item("DateFormat") = OfficeCore.Setting.DateFormat
                TermManager.SetLanguage(OfficeCore.Setting.Language)

                Return True
            Catch e As Exception
                FileUtil.DeleteFile(sourceFile)
            End Try
            Return False
        End Function


        ''' <summary>
        ''' Performs the same merge as RetrieveSettingsFromFile, but reads through
        ''' ReadAGMSettingFile, which tries the local Settings.xml path first.
        ''' </summary>
        Private Sub RetrieveAGMSettingsFromFile()
            Me._customWebSiteUser = Nothing

            Dim tmpSetting As String = ReadAGMSettingFile()
            Dim sourceSetting = ConstructSettingDictionary(tmpSetting)

            If Me._settingUser Is Nothing Then
                Me._settingUser = sourceSetting
            Else
                ' replace/add new data into _settingUser. 
                For Each p As SettingData In sourceSetting.InternalData
                    Me._settingUser(p.Name) = p.Value
                Next
            End If
        End Sub

        ''' <summary>
        ''' When the local file is absent, falls back to the common application data copy or throws
        ''' FileNotFoundException; nothing is copied.
        ''' </summary>
        Private Function ReadAGMSettingFile() As String
            Dim settingFolder = ApplicationRuntime.ApplicationDataDirectory
            Dim settingFilename As String = settingFolder & "\BrimeDor.Office.Settings.xml"
            If Not IO.File.Exists(settingFilename) Then
                settingFilename = Me.CheckSettingFile(SETTING_FILENAME, False, True)
            End If

            Dim reader As New IO.StreamReader(settingFilename)
            Dim text As String = reader.ReadToEnd
            reader.Close()
            Return text
        End Function

        ''' <summary>
        ''' Entries from Settings.xml overwrite same-named entries and add new ones, while entries
        ''' absent from the file are kept. If nothing is loaded yet, the parsed settings are used as
        ''' they stand.
        ''' </summary>
        Private Sub RetrieveSettingsFromFile()
            '   RetrieveSettingFromFileUser() doesn't have return value 
            Me._customWebSiteUser = Nothing

            Dim tmpSetting As String = ReadSettingFile()
            Dim sourceSetting = ConstructSettingDictionary(tmpSetting)

            If Me._settingUser Is Nothing Then
                Me._settingUser = sourceSetting
            Else
                'replace/add new data into _settingUser. 
                For Each p As SettingData In sourceSetting.InternalData
                    Me._settingUser(p.Name) = p.Value
                Next
            End If
        End Sub


        ''' <summary>
        ''' Check if Setting.xml exists
        ''' </summary>
        ''' <returns>Setting.xml path</returns>
        ''' <remarks></remarks>
        Private Function CheckSettingFile(ByVal settingFilename As String, _
                                          Optional ByVal checkFileExistsOnly As Boolean = False, _
                                          Optional ByVal forWebURLOnly As Boolean = False) As String
            ' Three locations are built: the application data directory, a folder under the common
            ' application data path (or an AppData folder beside the executable when that path is
            ' empty), and the user's roaming application data folder.
            Const VISTA_DIR = "Calvetro Synergy Enterprise\Client"
            Dim settingFolder = ApplicationRuntime.ApplicationDataDirectory
            Dim CommonApplicationDataFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            Dim ApplicationDataFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

            If Not String.IsNullOrEmpty(CommonApplicationDataFolder) Then
                CommonApplicationDataFolder = System.IO.Path.Combine( _
                                CommonApplicationDataFolder, VISTA_DIR)
            Else
                CommonApplicationDataFolder = System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "AppData")
            End If

            Dim settingFilepath As String = settingFolder & "\" & settingFilename
            Dim sourceProgramData As String = CommonApplicationDataFolder & "\" & settingFilename
            Dim sourceAppdata As String = ApplicationDataFolder & "\" & settingFilename

            ' In this mode nothing is copied: the local file is used if present, then the common
            ' copy, and otherwise FileNotFoundException is thrown.
            If forWebURLOnly Then
                If IO.File.Exists(settingFilepath) Then Return settingFilepath
                If IO.File.Exists(sourceProgramData) Then Return sourceProgramData
                Throw New FileNotFoundException("Configuration file not found. Please reinstall Synergy Office Integration to restore the required configuration file.")
            Else
                ' A present local file is returned. If it is absent, checkFileExistsOnly returns
                ' Nothing; otherwise the common copy is copied into the local folder first, and if
                ' that copy is missing too, FileNotFoundException is thrown.
                If Not IO.File.Exists(settingFilepath) Then
                    If checkFileExistsOnly Then
                        Return Nothing
                    End If
                    If IO.File.Exists(sourceProgramData) Then
                        IO.File.Copy(sourceProgramData, settingFilepath)
                        Return settingFilepath
                    Else
                        Throw New FileNotFoundException("Configuration file not found. Please reinstall Synergy Office Integration to restore the required configuration file.")
                    End If
                End If
                Return settingFilepath
            End If

        End Function

        ''' <summary>
        ''' Read content of setting.xml
        ''' </summary>
        ''' <returns>String XML content</returns>
        Private Function ReadSettingFile() As String
            ' Reads the local Settings.xml if present, otherwise the common copy, without making a
            ' local copy.
            Dim settingFilename As String = CheckSettingFile(SETTING_FILENAME, False, True)
            Dim reader As New IO.StreamReader(settingFilename)
            Dim text As String = reader.ReadToEnd
            reader.Close()
            Return text
        End Function

        ''' <summary>
        ''' Wraps the parsed collection directly, so the ProfileSettings shares it. Malformed XML
        ''' throws from the deserializer.
        ''' </summary>
        Private Function ConstructSettingDictionary(ByVal xmlSetting As String) As ProfileSettings
            Dim data As SettingDataCollection = SettingDataHelper.DeserializeSetting(xmlSetting)
            Return New ProfileSettings(data)
        End Function


        ''' <summary>
        ''' Splits on commas and drops empty pieces; for example, "a,,b," gives a and b. A missing
        ''' or empty setting gives an empty list.
        ''' </summary>
        Private Function GetCustomWebSite(ByVal SettingType As OfficeSettingType) As List(Of String)
            Dim list As List(Of String) = New List(Of String)
            Dim sites As String = CStr(_settingUser("OA_CustomWebSite"))
            If String.IsNullOrEmpty(sites) Then
                Return list
            End If
            Dim parts As String() = sites.Split(CChar(","))
            For Each part As String In parts
                If Not String.IsNullOrEmpty(part) Then
                    list.Add(part)
                End If
            Next
            Return list
        End Function

        ''' <summary>
        ''' The named setting must hold ProfileDefaultSettings XML. A missing or empty value throws
        ''' rather than returning blank defaults.
        ''' </summary>
        Friend Function GetTemplate(ByVal TemplateType As QuickSaveDefaultType, ByVal SettingName As String) As ProfileDefaultSettings
            Dim settingValue As String = CStr(_settingUser(SettingName))
            If String.IsNullOrEmpty(settingValue) Then
                Throw New Exception("Quick save defaults not found")
            End If

            Return New ProfileDefaultSettings(settingValue)
        End Function

        ''' <summary>
        ''' The setting's value is itself sd/sdc XML whose entry names are type IDs and whose values
        ''' are each a ProfileDefaultSettings XML string; the two-argument indexer consumes these. A
        ''' missing or empty value gives an empty dictionary.
        ''' </summary>
        Private Function GetMRUTemplate(ByVal TemplateType As MostRecentUsedDefaultType, ByVal SettingName As String) As Dictionary(Of String, String)

            Dim settingValue As String = CStr(_settingUser(SettingName))
            Dim returnValue As Dictionary(Of String, String)
            If String.IsNullOrEmpty(settingValue) Then
                Return New Dictionary(Of String, String)
            End If

            returnValue = New Dictionary(Of String, String)
            Dim data As SettingDataCollection = SettingDataHelper.DeserializeSetting(settingValue)

            For Each p As SettingData In data
                returnValue.Add(p.Name, CStr(p.Value))
            Next

            Return returnValue
        End Function


        ''' <summary>
        ''' Each returned name/value pair is added to _settingUser or overwrites an existing entry,
        ''' so _settingUser must already exist. Names the service does not return are kept.
        ''' </summary>
        Private Sub RetrieveSettingsFromProfileService()
            Dim dataContext = New ProfileDataLayer()

            Dim data As Array = dataContext.Retrieve(ProfileDataLayer.SettingGroupEnum.Office_Addin_2007)

            ' Fill value to toolbox setting
            Dim pdata As Client.Services.ProfileService.ProfileData
            For Each pdata In data
                Me._settingUser(pdata.Name.Value) = pdata.Value.Value
            Next

        End Sub

        ''' <summary>
        ''' Writes only when the data directory is writable, and ignores any exception raised along
        ''' the way.
        ''' </summary>
        Private Sub UpdateSettingsToFile()
            Dim doc As New Xml.XmlDocument
            Dim settingFolder As String
            Try
                settingFolder = ApplicationRuntime.ApplicationDataDirectory
                If FileUtil.CheckWriteAccess(settingFolder) Then
                    ' These three entries are what IsValidUserSettings compares on the next Smart
                    ' sync.
                    _settingUser("Domain") = ApplicationContext.Current.User.DomainName
                    _settingUser("Username") = ApplicationContext.Current.User.UserName
                    _settingUser("GALNENIXUrl") = ApplicationContext.Current.ServerUrl

                    Dim settingValue As String
                    settingValue = SettingDataHelper.SerializeSetting(_settingUser.InternalData)

                    ' Guid.ToString gives 36 characters with hyphens. Stripping them leaves the 32
                    ' characters that RetrieveUserSettingsFromFile slices off each end and
                    ' reformats.
                    If String.IsNullOrEmpty(_initialVector) Then
                        _initialVector = Guid.NewGuid.ToString
                    End If
                    If String.IsNullOrEmpty(_key) Then
                        _key = Guid.NewGuid.ToString
                    End If
                    settingValue = BrimeDor.Office.Client.Security.Cryptography.Crypt.Encrypt(settingValue, _initialVector, _key)
                    ' The key goes before the ciphertext and the vector after it, matching the
                    ' slicing in RetrieveUserSettingsFromFile.
                    settingValue = StripSpecialCharactersFromGUID(_key) & _
                                   settingValue & _
                                   StripSpecialCharactersFromGUID(_initialVector)
                    settingFolder = Path.Combine(settingFolder, USERSETTING_FILENAME)

                    Using writer As New StreamWriter(settingFolder)
                        writer.Write(settingValue)
                    End Using

                    FileUtil.UpdateRoamingFolder(ApplicationRuntime.ApplicationDataDirectory, USERSETTING_FILENAME)
                End If

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Calculate check sum
        ''' </summary>
        ''' <param name="initialVector">Initial vector value</param>
        ''' <param name="key">Key value</param>
        ''' <returns>Check sum (3-digit string)</returns>
        Private Function CalculateCheckSum(ByVal initialVector As String, ByVal key As String) As String
            ' Adds the hex pairs at characters 10 and 11 of both strings and left-pads the sum to
            ' three digits; for example, "ff" and "01" give 255 + 1 = "256". If a pair is not hex,
            ' the sum collected so far is returned.
            Dim substractor As Integer = 0
            Try
                substractor = substractor + Convert.ToInt32("0x" & Mid(initialVector, 10, 2), 16)
                substractor = substractor + Convert.ToInt32("0x" & Mid(key, 10, 2), 16)
            Catch ex As Exception
            End Try

            Return substractor.ToString.PadLeft(3, CChar("0"))
        End Function

        Private Function StripSpecialCharactersFromGUID(ByVal guid As String) As String
            Return Replace(guid, "-", "")
        End Function

        ''' <summary>
        ''' Requires exactly 32 characters and at least one hex digit. Inserts hyphens after
        ''' positions 8, 12, 16 and 20 to restore the 8-4-4-4-12 layout; for example,
        ''' "0123456789abcdef0123456789abcdef" becomes "01234567-89ab-cdef-0123-456789abcdef".
        ''' </summary>
        Private Function FormatStrippedGuidString(ByVal guid As String) As String
            Dim len As Integer = guid.Length
            Dim validFormatString As String = String.Empty
            Dim keyString As String = "[a-fA-F0-9]"

            If Not (guid.Length = 32 AndAlso System.Text.RegularExpressions.Regex.IsMatch(guid, keyString)) Then
                Throw New ArgumentException("Invalid guid string value")
            End If

            For num As Integer = 1 To len
                Dim ch As String = Strings.Mid(guid, num, 1)
                validFormatString = validFormatString & ch
                Select Case num
                    Case 8, 12, 16, 20
                        validFormatString = validFormatString & "-"
                    Case Else
                        ' continue
                End Select
            Next

            Return validFormatString
        End Function
    End Class
End Namespace
