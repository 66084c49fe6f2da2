Namespace Personalization
    ''' <summary>
    ''' Explicit values 1, 10, 11 and 100, the further types after them; no member is 0, so the
    ''' default matches none.
    ''' </summary>
    Public Enum UserLicenseType
        EmployeeSelfService = 1
        Business = 10
        CRM = 11
        FullSuite = 100
        GALNENIXOpen
        Enterprise
        ViewerOnly
        Employee
        ServiceDesk
        ServiceProvider
        Administrator
        Evaluation
        Internal
        [ReadOnly]
        Project_Only
        Payroll_Only
        Personnel_Only
    End Enum
End Namespace
