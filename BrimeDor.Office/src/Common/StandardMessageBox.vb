' Message box kinds; Information is zero, Error one.
Namespace Common
    Public Enum StandardMessageBox
        Information
        [Error]
    End Enum
End Namespace
