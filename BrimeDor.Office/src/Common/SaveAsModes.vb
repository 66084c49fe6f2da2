' Save-as modes; NewDocument, the first member, is zero.
Namespace Common
    Public Enum SaveAsModes
        NewDocument
        ExistingDocument
        NewVersion
    End Enum
End Namespace
