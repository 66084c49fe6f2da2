' Security levels with explicit values that skip numbers: 0 to 5, then 9, 10, 100 and 101. No
' member has 6 to 8.
Namespace Common
    Public Enum SecurityLevel
        All = 0
        Customer = 1
        Partners = 2
        CustomerSpecific = 3
        PartnerSpecific = 4
        NotUsedSecurityLowestLevel = 5
        NotUsedSecurityHighestLevel = 9
        Internal = 10
        ResourceSpecific = 100
        ProjectSpecific = 101
    End Enum
End Namespace
