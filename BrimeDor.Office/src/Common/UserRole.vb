' Three user roles, numbered 0 to 2 in declaration order.
Namespace Common
    Public Enum UserRole
        HR
        HRAssistant
        GeneralManager
    End Enum
End Namespace
