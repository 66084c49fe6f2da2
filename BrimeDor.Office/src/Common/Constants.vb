' Gathers the fixed strings and limits that the add-in's code shares: placeholder texts for
' missing subjects and filenames, one-letter document version codes, setting key names, host
' application identifiers, and the names and namespaces of custom item properties. Every key is a
' literal string, so renaming a constant only changes source, while editing a value changes which
' stored setting or property is read. The three length limits at the end are variables, not
' constants.
Namespace Common

    ''' <summary>
    ''' Module members are shared and need no module name, so AddAttachments can pass
    ''' Common.Constants.MSOUTLOOK and a caller importing Common can write MSOUTLOOK alone.
    ''' </summary>
    Public Module Constants

#Region "Public Constants"

        ''' <summary>
        ''' These placeholders are fixed English text written in parentheses, and they do not pass
        ''' through OfficeCore.Term.String here.
        ''' </summary>
        Public Const BlankDocumentSubject As String = "(blank)"
        Public Const NoSubject As String = "(No subject)"
        Public Const NoAttachmentFilename As String = "(No attachment filename)"

        ''' <summary>
        ''' Version types are single-character codes N, S, M and U, one per constant, so a new type
        ''' needs a letter not already used here.
        ''' </summary>
        Public Const DocumentVersionTypeAsNone As String = "N"
        Public Const DocumentVersionTypeAsMajorOnly As String = "S"
        Public Const DocumentVersionTypeAsMajorWithMinor As String = "M"
        Public Const DocumentVersionTypeAsUserDefined As String = "U"

        ''' <summary>
        ''' SETTING_RESOURCE_FULLNAME maps to "ResourceName", not to a key containing FullName, so
        ''' look-ups by string must use the value shown.
        ''' </summary>
        Public Const SETTING_USER_LICENSE_TYPE As String = "UserLicenseType"
        Public Const SETTING_RESOURCE_ID As String = "ResourceID"
        Public Const SETTING_RESOURCE_FULLNAME As String = "ResourceName"

        Public Const SETTING_DOMAIN As String = "Domain"
        Public Const SETTING_USERNAME As String = "Username"

        ''' <summary>
        ''' This key has no OA_ prefix, unlike SETTING_DEFAULT_WEBSITE and SETTING_CUSTOM_WEBSITE
        ''' further down.
        ''' </summary>
        Public Const SETTING_WEBSITE As String = "GALNENIXUrl"

        ''' <summary>
        ''' Key values carry prefixes that the constant names do not show: the sync direction key is
        ''' "SYSCalendarDirection" and the attachment size key is "BDDocAttachMaxSize".
        ''' </summary>
        Public Const SETTING_GALNENIX_SYNC_DIRECTION As String = "SYSCalendarDirection"
        Public Const SETTING_GALNENIX_DOC_MAX_TAG_PER_DOC As String = "MaximumTagPerDocument"
        Public Const SETTING_GALNENIX_DOC_MAX_ATTACHMENT_SIZE As String = "BDDocAttachMaxSize"

        'Left menu
        Public Const SETTING_GALNENIX_LEFT_MENU_BUTTONS As String = "MenuLeftButtons"
        Public Const SETTING_GALNENIX_LEFT_MENU_SEARCH_LINKS As String = "MenuSearchLinks"
        Public Const SETTING_GALNENIX_TOOLBAR_VISIBLE As String = "MenuToolbar"
        Public Const SETTING_GALNENIX_TOOLBAR_SHOW_TEXT As String = "MenuToolbarText"
        Public Const SETTING_GALNENIX_TOOLBAR_ICON_STYLE As String = "MenuToolbarIcons"
        Public Const SETTING_GALNENIX_TOOLBAR_BUTTONS As String = "MenuToolbarButtons"
        Public Const SETTING_GALNENIX_MENU_MODULES As String = "MenuModules"

        ''' <summary>
        ''' Each of these keys is its plain counterpart with ESS_ in front, for example
        ''' "MenuLeftButtons" becomes "ESS_MenuLeftButtons", so the two sets of menu settings are
        ''' stored under separate keys.
        ''' </summary>
        Public Const SETTING_GALNENIX_LEFT_MENU_ESS_BUTTONS As String = "ESS_MenuLeftButtons"
        Public Const SETTING_GALNENIX_LEFT_MENU_ESS_SEARCH_LINKS As String = "ESS_MenuSearchLinks"
        Public Const SETTING_GALNENIX_LEFT_MENU_MYWORK_UPPER As String = "MenuSearchLinks_MyWorkUpper"
        Public Const SETTING_GALNENIX_LEFT_MENU_MYWORK_LOWER As String = "MenuSearchLinks_MyWorkLower"
        Public Const SETTING_GALNENIX_LEFT_MENU_CREATE As String = "MenuSearchLinks_Create"
        Public Const SETTING_GALNENIX_LEFT_MENU_SEARCH As String = "MenuSearchLinks_Search"

        ''' <summary>
        ''' Here ESS_ sits inside the key instead, so "MenuSearchLinks_MyWorkUpper" pairs with
        ''' "MenuSearchLinks_ESS_MyWorkUpper" and the front-prefix rule does not give these names.
        ''' </summary>
        Public Const SETTING_GALNENIX_LEFT_MENU_ESS_MYWORK_UPPER As String = "MenuSearchLinks_ESS_MyWorkUpper"
        Public Const SETTING_GALNENIX_LEFT_MENU_ESS_MYWORK_LOWER As String = "MenuSearchLinks_ESS_MyWorkLower"
        Public Const SETTING_GALNENIX_LEFT_MENU_ESS_CREATE As String = "MenuSearchLinks_ESS_Create"
        Public Const SETTING_GALNENIX_LEFT_MENU_ESS_SEARCH As String = "MenuSearchLinks_ESS_Search"

        ''' <summary>
        ''' The toolbar keys return to the front-prefix rule: "MenuToolbar" pairs with
        ''' "ESS_MenuToolbar".
        ''' </summary>
        Public Const SETTING_GALNENIX_TOOLBAR_ESS_VISIBLE As String = "ESS_MenuToolbar"
        Public Const SETTING_GALNENIX_TOOLBAR_ESS_SHOW_TEXT As String = "ESS_MenuToolbarText"
        Public Const SETTING_GALNENIX_TOOLBAR_ESS_ICON_STYLE As String = "ESS_MenuToolbarIcons"
        Public Const SETTING_GALNENIX_TOOLBAR_ESS_BUTTONS As String = "ESS_MenuToolbarButtons"

        Public Const SETTING_GALNENIX_APPOINTMENT_START_DAYS As String = "AppointmentStartDays"
        Public Const SETTING_GALNENIX_APPOINTMENT_END_DAYS As String = "AppointmentEndDays"

        Public Const SETTING_LANGUAGE As String = "Language"

        ''' <summary>
        ''' The key is "BDWordMerge", with a prefix the constant name does not show.
        ''' </summary>
        Public Const SETTING_WORDMERGE_ENABLE As String = "BDWordMerge"

        ''' <summary>
        ''' Date, time and number format settings
        ''' </summary>
        ''' <remarks></remarks>
        Public Const SETTING_GALNENIX_FORMAT_DATE As String = "DateFormat"
        Public Const SETTING_GALNENIX_FORMAT_TIME As String = "TimeFormat"
        Public Const SETTING_GALNENIX_FORMAT_NUMBER As String = "NumberFormat"

        ''' <summary>
        ''' These follow the front-prefix rule as well, so "DateFormat" pairs with "ESS_DateFormat".
        ''' </summary>
        Public Const SETTING_GALNENIX_FORMAT_ESS_DATE As String = "ESS_DateFormat"
        Public Const SETTING_GALNENIX_FORMAT_ESS_TIME As String = "ESS_TimeFormat"
        Public Const SETTING_GALNENIX_FORMAT_ESS_NUMBER As String = "ESS_NumberFormat"

        ''' <summary>
        ''' Add-in specific settings
        ''' </summary>
        ''' <remarks></remarks>
        Public Const SETTING_PREFIX As String = "OA_"

        ''' <summary>
        ''' Each key from here through the MRU template keys, and the exchange server and request
        ''' type keys, has OA_ written out in full rather than built from SETTING_PREFIX, so
        ''' changing that prefix does not rename them.
        ''' </summary>
        Public Const SETTING_DEFAULT_WEBSITE As String = "OA_DefaultWebSite"
        Public Const SETTING_CUSTOM_WEBSITE As String = "OA_CustomWebSite"

        Public Const SETTING_USEROAMINGFOLDER As String = "OA_UseRoamingFolder"
        Public Const SETTING_HOSTINGENVIRONMENT As String = "OA_HostedEnvironment"

        'Agenda setting
        Public Const SETTING_AGENDA_ENABLED As String = "OA_Agenda_Enabled"
        ''' <summary>
        ''' The agenda keys keep separate settings for incoming and outgoing appointment request
        ''' types.
        ''' </summary>
        Public Const SETTING_AGENDA_SAVETYPE As String = "OA_Agenda_SaveType"
        Public Const SETTING_AGENDA_APPOINTMENT_IN As String = "OA_Agenda_AppointmentInRequestType"
        Public Const SETTING_AGENDA_APPOINTMENT_OUT As String = "OA_Agenda_AppointmentOutRequestType"

        'Email setting
        Public Const SETTING_EMAIL_ENABLED As String = "OA_Email_Enabled"
        ''' <summary>
        ''' The email keys come in In and Out pairs for document type, next to switches for saving
        ''' on send and saving only external mail.
        ''' </summary>
        Public Const SETTING_EMAIL_SAVETYPE As String = "OA_Email_SaveType"
        Public Const SETTING_EMAIL_SYNCTYPE As String = "OA_Email_SyncType"
        Public Const SETTING_EMAIL_IN_TYPE As String = "OA_Email_InDocType"
        Public Const SETTING_EMAIL_OUT_TYPE As String = "OA_Email_OutDocType"
        Public Const SETTING_EMAIL_ONLY_SAVE_EXTERNAL_MAIL As String = "OA_Email_OnlySaveExternalMail"
        Public Const SETTING_EMAIL_SAVE_ON_SEND As String = "OA_Email_SaveOnSend"

        'Word settings
        Public Const SETTING_MSWORD_QUICKSAVE_DOC_TYPE As String = "OA_MSWord_QuickSaveDocType"
        Public Const SETTING_MSWORD_ADDRESS_TYPE As String = "OA_MSWord_AddressType"
        Public Const SETTING_MSWORD_PAGESIZE As String = "OA_MSWord_PageSize"

        'Excel settings
        Public Const SETTING_MSEXCEL_QUICKSAVE_DOC_TYPE As String = "OA_MSExcel_QuickSaveDocType"

        'PowerPoint settings
        Public Const SETTING_MSPPOINT_QUICKSAVE_DOC_TYPE As String = "OA_MSPowerPoint_QuickSaveDocType"

        'Template settings
        Public Const SETTING_TEMPLATE_AGENDA_IN As String = "OA_Agenda_AppointmentInRequestTemplate"
        ''' <summary>
        ''' The agenda and email template keys reuse the wording of the matching type keys with
        ''' Template in place of Type, for example "OA_Email_InDocType" and
        ''' "OA_Email_InDocTemplate".
        ''' </summary>
        Public Const SETTING_TEMPLATE_AGENDA_OUT As String = "OA_Agenda_AppointmentOutRequestTemplate"
        Public Const SETTING_TEMPLATE_EMAIL_IN As String = "OA_Email_InDocTemplate"
        Public Const SETTING_TEMPLATE_EMAIL_OUT As String = "OA_Email_OutDocTemplate"
        Public Const SETTING_TEMPLATE_MSWORD As String = "OA_MSWord_DocTemplate"
        Public Const SETTING_TEMPLATE_MSEXCEL As String = "OA_MSExcel_DocTemplate"
        Public Const SETTING_TEMPLATE_MSPOWERPOINT As String = "OA_MSPowerPoint_DocTemplate"


        ''' <summary>
        ''' There is one MRU key per area, five in all, each of the form OA_ plus area plus
        ''' _MRU_Template.
        ''' </summary>
        Public Const SETTING_MRU_TEMPLATE_EMAIL As String = "OA_Email_MRU_Template"
        Public Const SETTING_MRU_TEMPLATE_AGENDA As String = "OA_Agenda_MRU_Template"
        Public Const SETTING_MRU_TEMPLATE_MSWORD As String = "OA_MSWord_MRU_Template"
        Public Const SETTING_MRU_TEMPLATE_MSEXCEL As String = "OA_MSExcel_MRU_Template"
        Public Const SETTING_MRU_TEMPLATE_MSPOWERPOINT As String = "OA_MSPowerPoint_MRU_Template"

        'User

        Public Const SETTING_IS_ADMIN As String = "IsAdmin"
        Public Const SETTING_IS_HR_ROLE As String = "IsHRRole"
        Public Const SETTING_IS_AHR_ROLE As String = "IsAHRRole"
        Public Const SETTING_IS_GM_ROLE As String = "IsGMRole"
        Public Const SETTING_IS_MANAGER_ROLE As String = "IsManagerRole"
        ''' <summary>
        ''' The number after IsFunc is part of the key text and must match exactly.
        ''' </summary>
        Public Const SETTING_IS_FUNC153 As String = "IsFunc153"
        Public Const SETTING_IS_FUNC160 As String = "IsFunc160"
        Public Const SETTING_IS_FUNC383 As String = "IsFunc383"
        Public Const SETTING_IS_FUNC200 As String = "IsFunc200"
        Public Const SETTING_IS_FUNC275 As String = "IsFunc275"

        ''' <summary>
        ''' The key for this constant is "SYSGeneral_RefreshTime".
        ''' </summary>
        Public Const SETTING_ALERT_REFRESH As String = "SYSGeneral_RefreshTime"


        Public Const SETTING_LAST_USED_USERNAME As String = "LastUsedUsername"
        ''' <summary>
        ''' Although the constant is named as a last-used value, its key is plain "MaxSleepTime".
        ''' </summary>
        Public Const SETTING_LAST_USED_MAXSLEEPTIME As String = "MaxSleepTime"
        Public Const SETTING_LAST_USED_URL As String = "LastUsedUrl"
        Public Const SETTING_URL_HISTORY As String = "UrlHistory"
        Public Const SETTING_ALWAYS_SHOW_CALVETRO_TASKPANE As String = "AlwaysShowCalvetroTaskPane"
        Public Const SETTING_ALWAYS_SHOW_SENDER_INFO As String = "AlwaysShowSenderInfo"
        Public Const SETTING_LAST_USED_SEARCH_ENTITY As String = "LastUsedSearchEntity"

        ''' <summary>
        ''' Five keys store the toolbar's top, left, visibility, position and row index separately.
        ''' </summary>
        Public Const SETTING_CALVETRO_TOOLBAR_TOP As String = "CalvetroToolbarTop"
        Public Const SETTING_CALVETRO_TOOLBAR_LEFT As String = "CalvetroToolbarLeft"
        Public Const SETTING_CALVETRO_TOOLBAR_VISIBLE As String = "CalvetroToolbarVisible"
        Public Const SETTING_CALVETRO_TOOLBAR_POSITION As String = "CalvetroToolbarPosition"
        Public Const SETTING_CALVETRO_TOOLBAR_ROW_INDEX As String = "CalvetroToolbarRowIndex"

        Public Const SETTING_DEBUG As String = "Debug"
        Public Const SETTING_HTTPREQUEST_TIMEOUT As String = "HTTPRequestTimeout"
        Public Const SETTING_OUTLOOK_EXPLORER_DEFAULT_COLUMN_CREATED As String = "OutlookExplorerDefaultColumnCreated"

        ''' <summary>
        ''' Each value equals its constant name; MSOUTLOOK is the one AddAttachments hands to
        ''' BrowseControl.Browse.
        ''' </summary>
        Public Const MSWORD As String = "MSWORD"
        Public Const MSEXCEL As String = "MSEXCEL"
        Public Const MSPOWERPOINT As String = "MSPOWERPOINT"
        Public Const MSOUTLOOK As String = "MSOUTLOOK"

        'Agenda property

        Public Const AGM_PROPERTY_NAMESPACE As String = "http://schemas.microsoft.com/mapi/string/{00020329-0000-0000-C000-000000000046}/"
        ''' <summary>
        ''' Every property name below writes out the AGM prefix, such as "AGMAccountCode", and keeps
        ''' three values for an account (code, name, guid), two for a contact and two for a project.
        ''' </summary>
        Public Const AGM_USERPROP_PREFIX As String = "AGM"
        Public Const AGM_USERPROP_ACCOUNTCODE As String = "AGMAccountCode"
        Public Const AGM_USERPROP_ACCOUNTNAME As String = "AGMAccountName"
        Public Const AGM_USERPROP_ACCOUNTGUID As String = "AGMAccountGuid"
        Public Const AGM_USERPROP_CONTACTGUID As String = "AGMContactGuid"
        Public Const AGM_USERPROP_CONTACTNAME As String = "AGMContactName"
        Public Const AGM_USERPROP_PROJECTCODE As String = "AGMProjectCode"
        Public Const AGM_USERPROP_PROJECTNAME As String = "AGMProjectName"

        'Agenda Control
        Public Const AGM_CONTROL_ACCOUNT As String = "bfAccount"
        ''' <summary>
        ''' Control names for the account, contact and project fields, the same three groups as the
        ''' AGM properties above.
        ''' </summary>
        Public Const AGM_CONTROL_CONTACT As String = "bfContact"
        Public Const AGM_CONTROL_PROJECT As String = "bfProject"

        'Setting for exchange server version
        Public Const SETTING_EXCHANGESERVERVERSION As String = "OA_ExchangeServerVersion"
        ''' <summary>
        ''' Setting for request type exceptions
        ''' </summary>
        ''' <remarks></remarks>
        Public Const SETTING_REQUESTTYPESETTING As String = "OA_RequestTypeSetting"

        ''' <summary>
        ''' The prefix ends in a slash, in the MAPI string-property form used by Outlook's
        ''' PropertyAccessor, so a property name is appended directly to give the full schema name.
        ''' </summary>
        Public Const PROPERTYACCESSOR_NAMESPACE_STRING As String = "http://schemas.microsoft.com/mapi/string/{183B99EC-EF7E-46ac-ACA0-28D06BEE1604}/"

        ''' <summary>
        ''' Declared as module variables, not Const, so code can change them at run time and every
        ''' caller in the process then sees the new value; the limits are 255 and 128.
        ''' </summary>
        Public DOCUMENT_SUBJECT_MAXIMUM_SUPPORT_LENGTH As Integer = 255
        Public DOCUMENT_ATTACHMENT_FILENAME_MAXIMUM_SUPPORT_LENGTH As Integer = 128
        ''' <summary>
        ''' 123 is five fewer than the 128 filename limit above.
        ''' </summary>
        Public VALID_ATTACHMENT_FILENAME_LENGTH_FROM_DOCUMENT_SUBJECT As Integer = 123

#End Region

    End Module
End Namespace
