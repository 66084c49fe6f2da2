' Edit modes; New is zero and Edit is one.
Namespace Common
    Public Enum EditMode
        [New]
        Edit
    End Enum
End Namespace
