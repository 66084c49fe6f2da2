Namespace Personalization
    ''' <summary>
    ''' Explicit values 1, 10, 11 and 100; no member is 0, so the default matches none.
    ''' </summary>
    Public Enum UserLicenseType
        EmployeeSelfService = 1
        Business = 10
        CRM = 11
        FullSuite = 100
        GALNENIXOpen
        Enterprise
        ViewerOnly
    End Enum
End Namespace
