''' <summary>
''' Document custom properties. Each member carries a CustomPropertyAttribute that pairs it with a
''' value kind and a property name string. Every name starts with "eSynDoc" except the transaction
''' entry key, which starts with "eSynTransaction". HID, GroupID, SecurityLevel, DocumentTypeID and
''' NewsType are Integer. HasAttachment, SavedToSynergy, IsMailDocument and the two
''' check-in/check-out flags are Boolean. All others, dates and version included, are String. Only
''' SavedToSynergy passes a third attribute argument, True. The members have no explicit values, so
''' they number from HID at 0 in declaration order; inserting a member renumbers every member after
''' it.
''' </summary>
Public Enum DocumentCustomProperties
    <CustomPropertyAttribute(CustomPropertyType.Integer, "eSynDocHID")> HID
    <CustomPropertyAttribute(CustomPropertyType.Integer, "eSynDocGroupID")> GroupID
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocGroupDesc")> GroupDescription
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocCategoryID")> CategoryID
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocSubCategory")> SubCategory
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocParentDocument")> ParentDocumentID
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocParentDocumentHID")> ParentDocumentHID
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocParentDocumentSubject")> ParentDocumentSubject
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocDivision")> Division
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocDivisionDesc")> DivisionDescription
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocLanguageCode")> LanguageCode
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocAssortment")> Assortment
    <CustomPropertyAttribute(CustomPropertyType.Integer, "eSynDocSecurity")> SecurityLevel
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocProjectNr")> ProjectCode
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocProjectDesc")> ProjectDescription
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocResource")> ResourceID
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocResourceDesc")> ResourceDescription
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocAccount")> AccountCode
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocAccountID")> AccountID
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocAccountDesc")> AccountDescription
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocContactID")> AccountContactID
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocContactDesc")> AccountContactDescription
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocAcctContact")> AccountContactLastName
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocOpportunityID")> OpportunityID
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocOpportunityDesc")> OpportunityDescription
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocItem")> ItemCode
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocItemDesc")> ItemDescription
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocSubject")> Subject
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocSerialNumber")> SerialNumber
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocSerialDesc")> SerialNumberDescription
    <CustomPropertyAttribute(CustomPropertyType.Integer, "eSynDocTypeID")> DocumentTypeID
    <CustomPropertyAttribute(CustomPropertyType.Integer, "eSynDocNewsType")> NewsType
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocSummary")> Summary
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocAttachmentID")> AttachmentID
    <CustomPropertyAttribute(CustomPropertyType.Boolean, "eSynDocbAttachment")> HasAttachment
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocAttachFileName")> AttachmentFileName
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocVersion")> Version
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocVersionType")> TypeVersionType
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocGenerateVersion")> GenerateVersion
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocVersionStartDate")> VersionStartDate
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynTransactionEntryKey")> TransactionEntryKey
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocTransactionDesc")> TransactionEntryDescription
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocGuid")> GUID
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocURL")> ServerURL
    <CustomPropertyAttribute(CustomPropertyType.Boolean, "eSynDocSavedToSynergy", True)> SavedToSynergy
    <CustomPropertyAttribute(CustomPropertyType.Boolean, "eSynDocIsMailDocument")> IsMailDocument
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocModifiedBy")> ModifiedBy
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocModifiedByFullName")> ModifiedByFullName
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynDocModifiedDate")> ModifiedDate
    <CustomPropertyAttribute(CustomPropertyType.Boolean, "eSynDocAllowToCheckIn")> AllowToCheckIn
    <CustomPropertyAttribute(CustomPropertyType.Boolean, "eSynDocAllowToCheckOut")> AllowToCheckOut
End Enum
