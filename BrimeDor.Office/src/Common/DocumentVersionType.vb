' Version numbering types; None, the first member, is zero.
Namespace Common
    Public Enum DocumentVersionType
        None
        MajorWithMinor
        MajorOnly
        UserDefined
    End Enum
End Namespace
