' Operation error categories; Unknown, the first member, is zero.
Namespace Exceptions
    Public Enum OperationError
        Unknown
        Functional
        Validation
        DataNotFound
        WebServiceDisabled
        Security
        Archived
    End Enum
End Namespace
