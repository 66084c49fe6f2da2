' Function right codes. The first five members take explicit numbers that are not in ascending
' order, and each member without a number counts on from the one before it.
Namespace Common
    Public Enum FunctionRight
        'General-----------------------------------------------
        AllowMailMergeInSearch = 160
        AllowExportAccDataInSearch = 200
        AllowAccImportWizard = 383
        AllowsBatchUpdatesAcc = 275

        'Resource----------------------------------------------
        ViewRestrictedHRMItemsInSearch = 153

        'Mail merge groups --------------------------------------
        HRM
        ''' <summary>
        ''' HRM follows 153 and becomes 154, so CRM is 155 and Mobile 156.
        ''' </summary>
        CRM
        Mobile
    End Enum
End Namespace
