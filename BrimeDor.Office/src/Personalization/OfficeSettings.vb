' Exposes the user's settings as typed properties over two stores: shared and server values go
' through the Value property and ProfileManager, and this machine's values go through a
' LocalProfileManager that is created on first use. Until ProfileManager.Setting exists, every
' Value read returns its default and every write is dropped. Load calls
' ProfileManager.SynchronizeSettings to fill it. The nested ApplicationSettings, WordSettings,
' OutlookSettings and EmailSettings objects keep a reference back to this instance and read
' through its Value and LocalValue members. Save and Reset act only on the local store, and the
' web site properties go to WebSitesHistory instead.
Imports System.Collections.Specialized
Imports BrimeDor.Office.Common

Namespace Personalization

    ''' <summary>
    ''' The user's settings as the add-ins read them (OfficeCore.Setting): the shared settings
    ''' file and the server's profile settings through ProfileManager, and this machine's own
    ''' choices (last user, sleep time, ...) through LocalProfileManager. A value not yet loaded
    ''' reads as the given default.
    ''' </summary>
    Public Class OfficeSettings

        ''' <summary>
        ''' Created with the instance and shared by every Value read and write, including those made
        ''' by the nested settings objects.
        ''' </summary>
        Private ReadOnly _profileManager As New ProfileManager()
        Private _localProfileManager As LocalProfileManager

        Public ReadOnly Property MSWord As New WordSettings(Me)
        Public ReadOnly Property MSExcel As New ApplicationSettings(Me, Constants.SETTING_MSEXCEL_QUICKSAVE_DOC_TYPE)
        Public ReadOnly Property MSPowerPoint As New ApplicationSettings(Me, Constants.SETTING_MSPPOINT_QUICKSAVE_DOC_TYPE)
        Public ReadOnly Property MSOutlook As New OutlookSettings(Me)

        Private ReadOnly Property Local As LocalProfileManager
            Get
                ' Lazy creation means Save or Reset called before any local read still builds a
                ' LocalProfileManager first.
                If _localProfileManager Is Nothing Then _localProfileManager = New LocalProfileManager()
                Return _localProfileManager
            End Get
        End Property

        ''' <summary>A setting of the shared file or the server profile; defaultValue when it is not loaded.</summary>
        Friend Property Value(ByVal name As String, Optional ByVal defaultValue As Object = Nothing) As Object
            Get
                ' Before settings are loaded, reads fall back to the caller's default instead of
                ' failing on a missing store.
                If _profileManager.Setting Is Nothing Then Return defaultValue
                Dim result As Object = _profileManager.Setting(name, defaultValue)
                ' Both Nothing and an empty string count as missing. For example, Language returns
                ' "EN" when the stored language is "", not the empty text.
                If result Is Nothing OrElse (TypeOf result Is String AndAlso CStr(result) = "") Then Return defaultValue
                Return result
            End Get
            Set(ByVal value As Object)
                ' A write made before the settings are loaded is silently lost, so the Debug
                ' setter has no effect until then.
                If _profileManager.Setting IsNot Nothing Then _profileManager.Setting(name) = value
            End Set
        End Property

        ''' <summary>Reads the settings: from the files, the server or both, as mode says.</summary>
        Public Sub Load(ByVal mode As GetUserSettingsFrom, ByVal loadSettingsXml As Boolean)
            _profileManager.SynchronizeSettings(mode, loadSettingsXml)
        End Sub

        ''' <summary>Keeps this machine's settings.</summary>
        Public Sub Save()
            Local.Save()
        End Sub

        ''' <summary>Forgets this machine's settings until the next save.</summary>
        Public Sub Reset()
            Local.Reset()
        End Sub

        ''' <summary>The server's address; withTrailingSlash makes it end with "/", otherwise it has none.</summary>
        Public ReadOnly Property DefaultWebSite(Optional ByVal withTrailingSlash As Boolean = False) As String
            Get
                Dim site As String = CStr(Value(Constants.SETTING_DEFAULT_WEBSITE, String.Empty)).TrimEnd("/"c)
                ' The length check keeps an unset address empty instead of turning it into a lone
                ' "/".
                If withTrailingSlash AndAlso site.Length > 0 Then site &= "/"
                Return site
            End Get
        End Property

        ''' <summary>A menu preference of the user (Constants.SETTING_GALNENIX_LEFT_MENU_*, ...): its codes, comma-separated; empty when the user has none.</summary>
        Public ReadOnly Property MenuPreference(ByVal name As String) As String
            Get
                Return CStr(Value(name, String.Empty))
            End Get
        End Property

        Public ReadOnly Property IsHostedEnvironment As Boolean
            Get
                ' CBool converts text such as "True", but text that is not a Boolean throws
                ' InvalidCastException.
                Return CBool(Value(Constants.SETTING_HOSTINGENVIRONMENT, False))
            End Get
        End Property

        Public ReadOnly Property UseRoamingProfile As Boolean
            Get
                Return CBool(Value(Constants.SETTING_USEROAMINGFOLDER, False))
            End Get
        End Property

        Public ReadOnly Property Language As String
            Get
                Return CStr(Value(Constants.SETTING_LANGUAGE, "EN"))
            End Get
        End Property

        ''' <summary>The user's date format; a non-zero employeeSelfService gives the self-service format.</summary>
        Public ReadOnly Property DateFormat(Optional ByVal employeeSelfService As Integer = 0) As String
            Get
                ' A non-zero employeeSelfService picks the self-service key. Either key falls back
                ' to "dd-MM-yyyy" when it is unset or empty.
                Return CStr(Value(If(employeeSelfService <> 0, Constants.SETTING_GALNENIX_FORMAT_ESS_DATE, Constants.SETTING_GALNENIX_FORMAT_DATE), "dd-MM-yyyy"))
            End Get
        End Property

        Public Property Debug(Optional ByVal defaultValue As Boolean = False) As Boolean
            Get
                Return CBool(Value(Constants.SETTING_DEBUG, defaultValue))
            End Get
            Set(ByVal value As Boolean)
                ' The optional defaultValue only affects reads. The write goes to the shared store
                ' through Value.
                Me.Value(Constants.SETTING_DEBUG) = value
            End Set
        End Property

        Public ReadOnly Property MaximumTagsPerDocument As Integer
            Get
                ' SetTaggingValuesToSaveDocumentParameters keeps only this many user tags, 10 when
                ' the setting is unset.
                Return CInt(Value(Constants.SETTING_GALNENIX_DOC_MAX_TAG_PER_DOC, 10))
            End Get
        End Property

        ''' <summary>The largest attachment the server takes, in bytes; 0 when there is no limit.</summary>
        Public ReadOnly Property MaximumDocumentAttachmentSize As Long
            Get
                ' The default of 0 applies when the setting is unset or empty.
                Return CLng(Value(Constants.SETTING_GALNENIX_DOC_MAX_ATTACHMENT_SIZE, 0))
            End Get
        End Property

        ''' <summary>The values that a quick save of this kind fills in; Nothing when the user has none.</summary>
        Public ReadOnly Property QuickSaveTemplate(ByVal templateType As QuickSaveDefaultType) As ProfileDefaultSettings
            Get
                Dim name As String = TemplateSettingName(templateType)
                ' ProfileManager is asked for the template only when the name setting holds text.
                ' A missing or empty setting returns Nothing at once.
                If String.IsNullOrEmpty(CStr(Value(name, String.Empty))) Then Return Nothing
                Return _profileManager.GetTemplate(templateType, name)
            End Get
        End Property

        Private Shared Function TemplateSettingName(ByVal templateType As QuickSaveDefaultType) As String
            ' Case Else maps every remaining value, PowerPoint included, to the PowerPoint
            ' template key.
            Select Case templateType
                Case QuickSaveDefaultType.AgendaAppointmentIn : Return Constants.SETTING_TEMPLATE_AGENDA_IN
                Case QuickSaveDefaultType.AgendaAppointmentOut : Return Constants.SETTING_TEMPLATE_AGENDA_OUT
                Case QuickSaveDefaultType.EmailIn : Return Constants.SETTING_TEMPLATE_EMAIL_IN
                Case QuickSaveDefaultType.EmailOut : Return Constants.SETTING_TEMPLATE_EMAIL_OUT
                Case QuickSaveDefaultType.MSWord : Return Constants.SETTING_TEMPLATE_MSWORD
                Case QuickSaveDefaultType.MSExcel : Return Constants.SETTING_TEMPLATE_MSEXCEL
                Case Else : Return Constants.SETTING_TEMPLATE_MSPOWERPOINT
            End Select
        End Function

        Public Property LastUsedUserName(Optional ByVal defaultValue As String = "") As String
            Get
                ' Unlike Value, local reads go straight to LocalProfileManager, so the rule that
                ' an empty string means the default does not apply here.
                Return CStr(Local(Constants.SETTING_LAST_USED_USERNAME, defaultValue))
            End Get
            Set(ByVal value As String)
                Local(Constants.SETTING_LAST_USED_USERNAME) = value
            End Set
        End Property

        Public Property MaxSleepTime(Optional ByVal defaultValue As Integer = 0) As Integer
            Get
                ' CInt throws InvalidCastException when the stored local value is text that is not
                ' a number.
                Return CInt(Local(Constants.SETTING_LAST_USED_MAXSLEEPTIME, defaultValue))
            End Get
            Set(ByVal value As Integer)
                Local(Constants.SETTING_LAST_USED_MAXSLEEPTIME) = value
            End Set
        End Property

        Public Property AlwaysShowCalvetroTaskPane() As Boolean
            Get
                Return CBool(Local(Constants.SETTING_ALWAYS_SHOW_CALVETRO_TASKPANE, False))
            End Get
            Set(ByVal value As Boolean)
                Local(Constants.SETTING_ALWAYS_SHOW_CALVETRO_TASKPANE) = value
            End Set
        End Property

        Public Property AlwaysShowSenderInfo() As Boolean
            Get
                Return CBool(Local(Constants.SETTING_ALWAYS_SHOW_SENDER_INFO, False))
            End Get
            Set(ByVal value As Boolean)
                Local(Constants.SETTING_ALWAYS_SHOW_SENDER_INFO) = value
            End Set
        End Property

        ''' <summary>The server address used last, kept in the web sites history.</summary>
        Public Property LastUsedWebsite As String
            Get
                ' The last used address is read from WebSitesHistory, not from the settings
                ' stores.
                Return WebSitesHistory.LastUsedWebSite()
            End Get
            Set(ByVal value As String)
                ' The mode adds the address to the history when it is new and marks it as last
                ' used.
                WebSitesHistory.UpdateWebSiteHistory(WebSitesHistory.UpdateHistoryMode.AddNewAndUpdateLastUsed, value)
            End Set
        End Property

        ''' <summary>The server addresses used so far.</summary>
        Public Property WebsiteHistory As StringCollection
            Get
                Dim history As New StringCollection()
                Dim lastUsed As String = String.Empty
                ' ReadWebSitesHistory also fills lastUsed, which this getter does not use. When it
                ' returns Nothing, the getter returns an empty collection.
                Dim sites As ArrayList = WebSitesHistory.ReadWebSitesHistory(lastUsed)
                If sites IsNot Nothing Then
                    For Each site As String In sites
                        history.Add(site)
                    Next
                End If
                Return history
            End Get
            Set(ByVal value As StringCollection)
                ' The site used last stays so.
                WebSitesHistory.UpdateWebSiteHistory(WebSitesHistory.UpdateHistoryMode.Recreate, LastUsedWebsite, New ArrayList(value))
            End Set
        End Property

        ''' <summary>
        ''' The nested settings classes use this to reach the private Local store. The getter always
        ''' needs a default, which is passed on to the local store.
        ''' </summary>
        Friend Property LocalValue(ByVal name As String, ByVal defaultValue As Object) As Object
            Get
                Return Local(name, defaultValue)
            End Get
            Set(ByVal value As Object)
                Local(name) = value
            End Set
        End Property

        ''' <summary>The settings of one Office application.</summary>
        Public Class ApplicationSettings
            ''' <summary>
            ''' Protected so that WordSettings can read its own keys through the same owner.
            ''' </summary>
            Protected ReadOnly Owner As OfficeSettings
            Private ReadOnly _documentTypeSetting As String

            ''' <summary>
            ''' documentTypeSetting is the key that DefaultDocumentType reads. Excel and PowerPoint
            ''' pass their quick save keys directly, and WordSettings passes the Word key.
            ''' </summary>
            Friend Sub New(ByVal owner As OfficeSettings, ByVal documentTypeSetting As String)
                Me.Owner = owner
                _documentTypeSetting = documentTypeSetting
            End Sub

            ''' <summary>The document type that a quick save uses.</summary>
            Public ReadOnly Property DefaultDocumentType As Integer
                Get
                    ' The default of 0 applies when the quick save document type is unset or
                    ' empty.
                    Return CInt(Owner.Value(_documentTypeSetting, 0))
                End Get
            End Property
        End Class

        Public Class WordSettings
            Inherits ApplicationSettings

            Friend Sub New(ByVal owner As OfficeSettings)
                MyBase.New(owner, Constants.SETTING_MSWORD_QUICKSAVE_DOC_TYPE)
            End Sub

            Public ReadOnly Property IsWordMergeEnabled As Boolean
                Get
                    ' Read from the shared store, so this is False before the settings are loaded.
                    Return CBool(Owner.Value(Constants.SETTING_WORDMERGE_ENABLE, False))
                End Get
            End Property
        End Class

        Public Class OutlookSettings
            Private ReadOnly _owner As OfficeSettings

            Friend Sub New(ByVal owner As OfficeSettings)
                _owner = owner
                ' The email settings share this owner, so they read the same loaded settings.
                EmailManagement = New EmailSettings(owner)
            End Sub

            Public ReadOnly Property EmailManagement As EmailSettings

            Public Property LastUsedSearchEntity(Optional ByVal defaultValue As SearchEntity = Nothing) As SearchEntity
                Get
                    ' The stored local value is cast to SearchEntity, and the caller's default is
                    ' returned through the same cast.
                    Return CType(_owner.LocalValue(Constants.SETTING_LAST_USED_SEARCH_ENTITY, defaultValue), SearchEntity)
                End Get
                Set(ByVal value As SearchEntity)
                    ' The Nothing passed as default is only there to fill the indexer's required
                    ' argument. The setter does not use it.
                    _owner.LocalValue(Constants.SETTING_LAST_USED_SEARCH_ENTITY, Nothing) = value
                End Set
            End Property
        End Class

        Public Class EmailSettings
            Private ReadOnly _owner As OfficeSettings

            Friend Sub New(ByVal owner As OfficeSettings)
                _owner = owner
            End Sub

            Public ReadOnly Property DefaultDocumentTypeForIncomingEmail As Integer
                Get
                    ' Incoming and outgoing mail each have their own document type key, and both
                    ' default to 0.
                    Return CInt(_owner.Value(Constants.SETTING_EMAIL_IN_TYPE, 0))
                End Get
            End Property

            Public ReadOnly Property DefaultDocumentTypeForOutgoingEmail As Integer
                Get
                    Return CInt(_owner.Value(Constants.SETTING_EMAIL_OUT_TYPE, 0))
                End Get
            End Property

            ''' <summary>1 when the user is asked to save each mail on sending.</summary>
            Public ReadOnly Property AskUserToSaveEmail As Integer
                Get
                    ' The value is returned as an Integer, not a Boolean. It defaults to 0 when
                    ' unset or empty.
                    Return CInt(_owner.Value(Constants.SETTING_EMAIL_SAVE_ON_SEND, 0))
                End Get
            End Property
        End Class

    End Class

End Namespace
