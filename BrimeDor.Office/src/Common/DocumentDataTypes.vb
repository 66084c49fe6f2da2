' Kinds of document data numbered 1 to 13. Zero, the default of an unset variable, matches no
' member.
Namespace Common
    Public Enum DocumentDataTypes
        NewDocumentSetting = 1
        CategorySetting = 2
        OpenDocument = 3
        AllCategories = 4
        DocumentTypeSetting = 5
        AllVersionTypes = 6
        CategoryProperties = 7
        DocumentExist = 8
        Transaction = 9
        AddressType = 10
        DocumentStructure = 11
        CheckOutDocument = 12
        DocumentStatus = 13
    End Enum
End Namespace
