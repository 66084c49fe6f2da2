' Ten searchable entity kinds, numbered 0 to 9 in declaration order.
Namespace Common
    Public Enum SearchEntity
        Resources
        Accounts
        Requests
        Items
        Projects
        Documents
        Assets
        Invoices
        Opportunities
        Quotations
    End Enum
End Namespace
