' Office applications with explicit values 0 to 3; MSOutlook is 1.
Namespace OfficeModel.GenericModel
    Public Enum OfficeApplication
        MSWord = 0
        MSOutlook = 1
        MSExcel = 2
        MSPowerPoint = 3
    End Enum
End Namespace
