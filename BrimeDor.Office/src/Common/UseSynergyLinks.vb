' Link-use options; No, the first member, is zero.
Namespace Common
    Public Enum UseSynergyLinks
        No
        YesOptional
        YesMandatory
    End Enum
End Namespace
