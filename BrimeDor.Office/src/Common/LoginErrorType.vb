' Login error kinds; UserNotSupported is zero, LoginFailed one.
Namespace Common
    Public Enum LoginErrorType
        UserNotSupported
        LoginFailed
    End Enum
End Namespace
