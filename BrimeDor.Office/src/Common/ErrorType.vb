' Error categories; Unknown, the first member, is the default zero.
Namespace Common
    Public Enum ErrorType
        Unknown
        Functional
        Mandatory
    End Enum
End Namespace
