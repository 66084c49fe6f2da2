' Document states; New, the first member, is the default zero.
Namespace Common
    Public Enum DocumentStatus
        [New]
        Existing
        ExistingWithNewVersion
    End Enum
End Namespace
