' Browser targets; Document is zero, Request one.
Namespace Common
    Public Enum StandardWebBrowser
        Document
        Request
    End Enum
End Namespace
