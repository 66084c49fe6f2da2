Namespace Personalization
    ''' <summary>
    ''' Smart is 0, the default. Values run 0 to 3 in declaration order.
    ''' </summary>
    Public Enum GetUserSettingsFrom
        Smart
        File
        Server
        AGMSetting
    End Enum
End Namespace
