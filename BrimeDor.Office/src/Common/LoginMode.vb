' Four login modes, numbered 0 to 3 in declaration order.
Namespace Common
    Public Enum LoginMode
        Normal
        LoginInSilent
        CheckUserIsAuthenticated
        LoginInSilentWithSuppressAllErrors
    End Enum
End Namespace
