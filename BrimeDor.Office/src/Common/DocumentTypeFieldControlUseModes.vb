' Three field-use modes; NotUsed, the first member, is zero.
Namespace Common
    Public Enum DocumentTypeFieldControlUseModes
        NotUsed
        [Optional]
        Mandatory
    End Enum
End Namespace
