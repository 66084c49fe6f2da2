' Preference tabs; OfficeAddIn is zero and Menu is one.
Namespace OfficeModel.GenericModel
    Public Enum PreferenceTab
        OfficeAddIn
        Menu
    End Enum
End Namespace
