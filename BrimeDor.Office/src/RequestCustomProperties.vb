''' <summary>
''' Request keys use the eSynReq prefix. SavedToSynergy passes the extra True argument here too.
''' </summary>
Public Enum RequestCustomProperties
    <CustomPropertyAttribute(CustomPropertyType.Integer, "eSynReqHID")> HID
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynReqGuid")> Guid
    <CustomPropertyAttribute(CustomPropertyType.Boolean, "eSynReqSavedToSynergy", True)> SavedToSynergy
    <CustomPropertyAttribute(CustomPropertyType.String, "eSynReqURL")> ServerURL
End Enum
