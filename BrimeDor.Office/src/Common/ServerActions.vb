' Server action codes 1 to 13, numbered like DocumentDataTypes, with CheckDocumentExist at 8. Zero
' matches no member.
Namespace Common
    Public Enum ServerActions
        NewDocumentSetting = 1
        CategorySetting = 2
        OpenDocument = 3
        AllCategories = 4
        DocumentTypeSetting = 5
        AllVersionTypes = 6
        CategoryProperties = 7
        CheckDocumentExist = 8
        Transaction = 9
        AddressType = 10
        DocumentStructure = 11
        CheckOutDocument = 12
        DocumentStatus = 13
    End Enum
End Namespace
