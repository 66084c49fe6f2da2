Namespace Personalization
    ''' <summary>
    ''' Corporate is 0, the default. User is 1.
    ''' </summary>
    Public Enum OfficeSettingType
        Corporate
        User
    End Enum
End Namespace
