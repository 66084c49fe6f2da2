' Save methods; QuickSave is zero and SaveAs is one.
Namespace Common
    Public Enum SaveMethod
        QuickSave
        SaveAs
    End Enum
End Namespace
