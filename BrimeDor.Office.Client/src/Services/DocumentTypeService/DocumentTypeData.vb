' Carries the settings of one document type between this client and the service as a flat data
' contract whose members are all wrapper types: EntityString, EntityInteger, EntityBoolean,
' EntityGuid or EntityDateTime. On the way in, the data contract serializer calls a property
' setter for each element it matches, in ordinal name order. Formatter-based serialization copies
' the private fields instead. On the way out, the serializer reads each getter. Each setter sends
' a real change through RaisePropertyChanged, so a bound screen and an incoming message use the
' same notification path. Elements the contract does not name are held in the extension data
' object and written back on the next send.
Namespace Services.DocumentTypeService

    ''' <summary>
    ''' Wire contract for one document type. The service identifies this type by the data contract
    ''' name and namespace in the attribute below, not by the VB class name. Renaming the class is
    ''' harmless, but changing either attribute value breaks exchange with the service. No member
    ''' sets an Order, so the data contract serializer writes members in ordinal order of their
    ''' names. That is why "SMS_Config_Code" precedes "ShowEditRightsInformation" ('M' is 0x4D, 'h'
    ''' is 0x68), and "UseWarehouse" precedes "UsedInStatisticReports" ('W' is 0x57, 'd' is 0x64).
    ''' The reader expects that order too. An element arriving out of sequence is not matched to its
    ''' member and is kept in ExtensionData instead; if that member is required, the message then
    ''' fails as if the element were missing. SerializableAttribute also lets formatter-based
    ''' serialization copy the private fields directly, which bypasses every setter and every change
    ''' notification below.
    ''' </summary>
    <System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="DocumentTypeData", [Namespace]:="http://schemas.vendor.example/schemas/entities/"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")> _
    Public Class DocumentTypeData
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Formatter-based serialization must skip this field; the data contract serializer handles
        ''' extension data only through the IExtensibleDataObject property further down.
        ''' </summary>
        <System.NonSerializedAttribute()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Under formatter-based deserialization, a stream that lacks an OptionalField field still
        ''' loads, and the field keeps its initial value. A field without the attribute must be
        ''' present in the stream or deserialization fails. In this class, the fields without
        ''' OptionalField are exactly those whose property is marked IsRequired:=True. Add, drop or
        ''' change both markings together so the two serialization paths agree on what is mandatory.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AccountLabelField As EntityString

        ''' <summary>
        ''' AccountSelection is optional, so its field keeps OptionalField. The three Account*
        ''' members open the ordinal member order. "Acc" sorts before "Act" because 'c' (0x63) comes
        ''' before 't' (0x74), so all three are written before ActionOldMajorVersion.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AccountSelectionField As EntityString

        ''' <summary>
        ''' AccountType is the last of the Account* group on the wire. "AccountType" follows
        ''' "AccountSelection" because 'T' (0x54) sorts after 'S' (0x53).
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AccountTypeField As EntityString

        ''' <summary>
        ''' This is the first non-optional field. It pairs with the IsRequired:=True member
        ''' ActionOldMajorVersion.
        ''' </summary>
        Private ActionOldMajorVersionField As EntityString

        ''' <summary>
        ''' Active is optional, while its neighbour ActionOldMajorVersion is required. On the wire
        ''' it comes second of the two: after the shared "Acti", 'o' (0x6F) sorts before 'v' (0x76).
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ActiveField As EntityBoolean

        ''' <summary>
        ''' Of the eight Allow* fields, four are required: AllowApproval, AllowAttachment,
        ''' AllowCheckoutDays and AllowScripting. The other four are optional. So the Allow* prefix
        ''' does not tell you whether a member may be missing from a message.
        ''' </summary>
        Private AllowApprovalField As EntityBoolean

        Private AllowAttachmentField As EntityBoolean

        ''' <summary>
        ''' AllowCheckoutDaysField is the only EntityInteger among the Allow* fields; the other
        ''' seven are EntityBoolean. Code that loops over the Allow* members as flags must treat
        ''' this one separately.
        ''' </summary>
        Private AllowCheckoutDaysField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AllowEditSecurityLevelField As EntityBoolean

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AllowPublishField As EntityBoolean

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AllowRatingField As EntityBoolean

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AllowRepliesField As EntityBoolean

        ''' <summary>
        ''' AllowScripting is required and is the last Allow* member on the wire. "Al" sorts before
        ''' "Ap" because 'l' (0x6C) comes before 'p' (0x70), so ApplicationID follows it.
        ''' </summary>
        Private AllowScriptingField As EntityBoolean

        ''' <summary>
        ''' ApplicationID, DefaultCategory, DefaultSubCategory, GroupID, Layout, Policy,
        ''' Sms_Config_Default and Sms_Contract_Default are the EntityGuid members. Of these, only
        ''' GroupID is required.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ApplicationIDField As EntityGuid

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ApprovalRoleField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ApprovalRoleLevelField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ApprovalRoleReferencePointField As EntityString

        ''' <summary>
        ''' ArchiveDays and ArchiveMethods are both required. They differ in type: the first is an
        ''' EntityInteger and the second an EntityString.
        ''' </summary>
        Private ArchiveDaysField As EntityInteger

        Private ArchiveMethodsField As EntityString

        ''' <summary>
        ''' AssortmentDefault is an optional EntityInteger. Its switch, UseAssortment, is required,
        ''' so a message can carry the switch without any default.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AssortmentDefaultField As EntityInteger

        ''' <summary>
        ''' CreatedDate and ModifiedDate are the only EntityDateTime members in the contract. Both
        ''' are optional.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatedDateField As EntityDateTime

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorFullNameField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorRole1Field As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorRole2Field As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorRole3Field As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorRoleLevel1Field As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorRoleLevel1DescriptionField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorRoleLevel2Field As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorRoleLevel2DescriptionField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorRoleLevel3Field As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatorRoleLevel3DescriptionField As EntityString

        ''' <summary>
        ''' CreatorSecurityLevel is the only required member of the Creator* family. Every other
        ''' Creator* field carries OptionalField.
        ''' </summary>
        Private CreatorSecurityLevelField As EntityInteger

        ''' <summary>
        ''' DaysBeforeDeletion is a required EntityInteger. It stands next to the Default* fields in
        ''' this list but sorts ahead of all of them on the wire, because after 'D', 'a' (0x61)
        ''' comes before 'e' (0x65).
        ''' </summary>
        Private DaysBeforeDeletionField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private DefaultCategoryField As EntityGuid

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private DefaultGroupIDField As EntityInteger

        ''' <summary>
        ''' DefaultSecurityLevel and DefaultSecurityLevelTo are the only required Default* fields.
        ''' DefaultCategory, DefaultGroupID and DefaultSubCategory keep OptionalField.
        ''' </summary>
        Private DefaultSecurityLevelField As EntityInteger

        Private DefaultSecurityLevelToField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private DefaultSubCategoryField As EntityGuid

        ''' <summary>
        ''' DeleteRights and EditRights are the two required EntityString rights fields. The owner,
        ''' type, type-value and role-level rights fields around them are all optional.
        ''' </summary>
        Private DeleteRightsField As EntityString

        ''' <summary>
        ''' Two spellings exist side by side: EditRightType* (singular Right) and EditRightsType*
        ''' (plural). Each maps to its own element name, so do not merge or respell them.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private EditRightTypeRoleLevelField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private EditRightTypeRoleReferencePointField As EntityString

        Private EditRightsField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private EditRightsOwnerField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private EditRightsTypeField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private EditRightsTypeValueField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private EditViewRightsField As EntityBoolean

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private EnableTaggingField As EntityBoolean

        ''' <summary>
        ''' FinancialOurReference and FinancialYourReference are required EntityIntegers.
        ''' FinancialSelection, which sorts between them ('O' 0x4F, 'S' 0x53, 'Y' 0x59), is an
        ''' optional EntityString.
        ''' </summary>
        Private FinancialOurReferenceField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private FinancialSelectionField As EntityString

        Private FinancialYourReferenceField As EntityInteger

        Private FullTextField As EntityInteger

        ''' <summary>
        ''' GroupID travels as an EntityGuid, while DefaultGroupIDField is an EntityInteger. The two
        ''' are not interchangeable despite the similar names.
        ''' </summary>
        Private GroupIDField As EntityGuid

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private GroupNameField As EntityString

        ''' <summary>
        ''' The ID is optional on the wire. A message without it leaves this field at its initial
        ''' value, because the setter never runs.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private IDField As EntityInteger

        ''' <summary>
        ''' IsSystemGenerated is optional. It sorts after ID because 'D' (0x44) comes before 's'
        ''' (0x73), and before the Item* group because 's' comes before 't' (0x74).
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private IsSystemGeneratedField As EntityBoolean

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ItemDefaultField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ItemDescriptionField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ItemLabelField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ItemSelectionField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ItemStatusField As EntityString

        ''' <summary>
        ''' Layout is an EntityGuid and LayoutSubject an EntityString. Both are optional, and
        ''' LayoutSubject follows Layout on the wire because it extends that name.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private LayoutField As EntityGuid

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private LayoutSubjectField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ManagerField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ManagerFullNameField As EntityString

        ''' <summary>
        ''' ManualEntry is a required EntityString. On the wire it follows ManagerFullName, because
        ''' after "Man", 'a' is shared and then 'g' (0x67) sorts before 'u' (0x75).
        ''' </summary>
        Private ManualEntryField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ModifiedDateField As EntityDateTime

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ModifierField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ModifierFullNameField As EntityString

        ''' <summary>
        ''' NumberMajorVersionAllow is required and is the only N member, so it sits alone between
        ''' ModifierFullName and the Opportunity* group.
        ''' </summary>
        Private NumberMajorVersionAllowField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private OpportunityDefaultField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private OpportunityDescriptionField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private OpportunitySelectionField As EntityString

        ''' <summary>
        ''' Policy (EntityGuid) and PolicyDescription (EntityString) are both optional. They are
        ''' written before the Project* group because after 'P', 'o' (0x6F) comes before 'r' (0x72).
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private PolicyField As EntityGuid

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private PolicyDescriptionField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ProjectDefaultField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ProjectDescriptionField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ProjectSelectionField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ResourceLabelField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ResourceSelectionField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ResourceStatusField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ResourceTypeField As EntityString

        ''' <summary>
        ''' The SMS_ and Sms_ prefixes differ only by case, and XML element names are
        ''' case-sensitive. Each of these fields maps to its own wire name, so do not normalise the
        ''' spelling.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private SMS_Config_CodeField As EntityString

        ''' <summary>
        ''' SMS_Contract_Number follows SMS_Config_Code on the wire. After "SMS_Con", 'f' (0x66)
        ''' sorts before 't' (0x74).
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private SMS_Contract_NumberField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ShowEditRightsInformationField As EntityBoolean

        ''' <summary>
        ''' Sms_Config_Default is an EntityGuid. The neighbouring SMS_Config_Code and
        ''' Sms_Config_Selection are EntityStrings, so related names here do not share a type.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private Sms_Config_DefaultField As EntityGuid

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private Sms_Config_SelectionField As EntityString

        ''' <summary>
        ''' Both *_Use fields are required, while their matching *_Default and *_Selection fields
        ''' are optional.
        ''' </summary>
        Private Sms_Config_UseField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private Sms_Contract_DefaultField As EntityGuid

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private Sms_Contract_SelectionField As EntityString

        ''' <summary>
        ''' Sms_Contract_Use mirrors Sms_Config_Use. It is a required EntityInteger, written after
        ''' its optional Default and Selection partners because 'U' (0x55) sorts after 'D' (0x44)
        ''' and 'S' (0x53).
        ''' </summary>
        Private Sms_Contract_UseField As EntityInteger

        ''' <summary>
        ''' SystemType is an optional EntityBoolean. It follows every Sms_ member because after 'S',
        ''' 'm' (0x6D) comes before 'y' (0x79).
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private SystemTypeField As EntityBoolean

        ''' <summary>
        ''' TypeDescription is a required EntityString. It is the only T member and sits between
        ''' SystemType and UseAccount.
        ''' </summary>
        Private TypeDescriptionField As EntityString

        ''' <summary>
        ''' UseAccount opens the Use* block. Eighteen Use* fields follow in ordinal order, and they
        ''' end with UseWarehouse.
        ''' </summary>
        Private UseAccountField As EntityInteger

        Private UseAssortmentField As EntityInteger

        Private UseCompanyField As EntityInteger

        Private UseItemField As EntityInteger

        Private UseLanguageIDField As EntityInteger

        Private UseOpportunityField As EntityInteger

        Private UseOrderNumberField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private UseOwnerField As EntityBoolean

        Private UsePaymentReferenceField As EntityInteger

        Private UseProjectField As EntityInteger

        Private UseReportsField As EntityBoolean

        Private UseResourceField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private UseSecurityApprovalField As EntityBoolean

        Private UseSerialNumberField As EntityInteger

        Private UseShipmentMethodField As EntityInteger

        Private UseTransactionField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private UseVoteField As EntityBoolean

        Private UseWarehouseField As EntityInteger

        ''' <summary>
        ''' UsedInStatisticReports differs from the Use* switches by its extra 'd'. It is an
        ''' optional EntityBoolean, not a required EntityInteger switch, and it sorts after all of
        ''' them.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private UsedInStatisticReportsField As EntityBoolean

        ''' <summary>
        ''' VersionType is a required EntityString. It precedes the View* members because after 'V',
        ''' 'e' (0x65) sorts before 'i' (0x69).
        ''' </summary>
        Private VersionTypeField As EntityString

        ''' <summary>
        ''' ViewRightType* mirrors the EditRightType* spelling, and every View* member is optional.
        ''' There is no required view-rights string to match DeleteRights and EditRights.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ViewRightTypeRoleLevelField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ViewRightTypeRoleReferencePointField As EntityString

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ViewRightsOwnerField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ViewRightsTypeField As EntityInteger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ViewRightsTypeValueField As EntityString

        ''' <summary>
        ''' The data contract serializer reads and writes this through IExtensibleDataObject. It
        ''' holds elements the contract does not name, including out-of-order ones, so they survive
        ''' a round trip. Replacing or clearing it on an instance received from the service drops
        ''' those elements when the instance is sent back.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Nothing in this class creates an ExtensionDataObject, so a newly constructed
                ' instance returns Nothing here until the serializer or a caller supplies one.
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                ' This setter raises no PropertyChanged and skips the equality test the data
                ' members use, because ExtensionData is not a data member and no binding reads it.
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' No Name is given, so the wire name is the property name. Renaming a property changes the
        ''' contract and can also move it in the ordinal member order. Every property below follows
        ''' the same pattern: compare, assign, then notify.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property AccountLabel() As EntityString
            Get
                ' DataMemberAttribute leaves EmitDefaultValue at its default, so the serializer
                ' reads this getter and writes the element on every send, whether the member is
                ' optional or not. Optional only relaxes what an incoming message must contain.
                Return Me.AccountLabelField
            End Get
            Set(ByVal value As EntityString)
                ' The data contract serializer fills members through these setters. Anything added
                ' to a setter therefore also runs on every deserialization. Equality is whatever
                ' EntityString.Equals defines. Assigning an equal value raises no event, so bound
                ' screens are not refreshed for it.
                If (Me.AccountLabelField.Equals(value) <> True) Then
                    ' The field is assigned before the event is raised. Handlers that read the
                    ' property back while handling the event therefore see the new value.
                    Me.AccountLabelField = value
                    ' The literal must be changed by hand when the property is renamed. If it is
                    ' not, the event keeps naming the old property, and bindings on the new name
                    ' stop refreshing with no error.
                    Me.RaisePropertyChanged("AccountLabel")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AccountSelection sorts after AccountLabel ('S' 0x53 after 'L' 0x4C) and before
        ''' AccountType ('T' 0x54). An incoming message must list the three in that sequence for all
        ''' of them to match.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property AccountSelection() As EntityString
            Get
                Return Me.AccountSelectionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.AccountSelectionField.Equals(value) <> True) Then
                    Me.AccountSelectionField = value
                    Me.RaisePropertyChanged("AccountSelection")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AccountType is the last Account* member on the wire, and the required
        ''' ActionOldMajorVersion comes directly after it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property AccountType() As EntityString
            Get
                Return Me.AccountTypeField
            End Get
            Set(ByVal value As EntityString)
                If (Me.AccountTypeField.Equals(value) <> True) Then
                    Me.AccountTypeField = value
                    Me.RaisePropertyChanged("AccountType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' IsRequired:=True means an incoming message without this element fails to deserialize
        ''' instead of leaving a default. Keep it in step with the missing OptionalField on its
        ''' field.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property ActionOldMajorVersion() As EntityString
            Get
                ' Being required on input does not make the value required on output. Nothing in
                ' this class checks that a value was assigned before the instance is sent, so the
                ' serializer writes whatever the field holds.
                Return Me.ActionOldMajorVersionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ActionOldMajorVersionField.Equals(value) <> True) Then
                    Me.ActionOldMajorVersionField = value
                    Me.RaisePropertyChanged("ActionOldMajorVersion")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This member is optional. When it is absent from a message, the setter is not called and
        ''' no change notification fires for it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Active() As EntityBoolean
            Get
                Return Me.ActiveField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.ActiveField.Equals(value) <> True) Then
                    Me.ActiveField = value
                    Me.RaisePropertyChanged("Active")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AllowApproval sorts before AllowAttachment: after "AllowA", 'p' (0x70) comes before 't'
        ''' (0x74). Both are required, so a message must carry both, in that order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property AllowApproval() As EntityBoolean
            Get
                Return Me.AllowApprovalField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.AllowApprovalField.Equals(value) <> True) Then
                    Me.AllowApprovalField = value
                    Me.RaisePropertyChanged("AllowApproval")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AllowAttachment is required, but nothing here links it to the optional attachment-free
        ''' members such as AllowReplies. Each flag is read and written on its own.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property AllowAttachment() As EntityBoolean
            Get
                Return Me.AllowAttachmentField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.AllowAttachmentField.Equals(value) <> True) Then
                    Me.AllowAttachmentField = value
                    Me.RaisePropertyChanged("AllowAttachment")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No range is checked here. Zero, negative or very large day counts pass through
        ''' unchanged, as they do for ArchiveDays and DaysBeforeDeletion.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property AllowCheckoutDays() As EntityInteger
            Get
                Return Me.AllowCheckoutDaysField
            End Get
            Set(ByVal value As EntityInteger)
                ' The comparison takes whatever value EntityInteger.Equals accepts. A negative or
                ' zero day count that differs from the stored one is assigned and announced like
                ' any other change.
                If (Me.AllowCheckoutDaysField.Equals(value) <> True) Then
                    Me.AllowCheckoutDaysField = value
                    Me.RaisePropertyChanged("AllowCheckoutDays")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AllowEditSecurityLevel is an optional EntityBoolean. It is separate from the required
        ''' EntityInteger members CreatorSecurityLevel, DefaultSecurityLevel and
        ''' DefaultSecurityLevelTo, and this class ties none of them together.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property AllowEditSecurityLevel() As EntityBoolean
            Get
                Return Me.AllowEditSecurityLevelField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.AllowEditSecurityLevelField.Equals(value) <> True) Then
                    Me.AllowEditSecurityLevelField = value
                    Me.RaisePropertyChanged("AllowEditSecurityLevel")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AllowPublish sorts between AllowEditSecurityLevel ('E' 0x45) and AllowRating ('R' 0x52).
        ''' It is optional, so a message may leave it out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property AllowPublish() As EntityBoolean
            Get
                Return Me.AllowPublishField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.AllowPublishField.Equals(value) <> True) Then
                    Me.AllowPublishField = value
                    Me.RaisePropertyChanged("AllowPublish")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AllowRating sorts before AllowReplies: after "AllowR", 'a' (0x61) comes before 'e'
        ''' (0x65).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property AllowRating() As EntityBoolean
            Get
                Return Me.AllowRatingField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.AllowRatingField.Equals(value) <> True) Then
                    Me.AllowRatingField = value
                    Me.RaisePropertyChanged("AllowRating")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property AllowReplies() As EntityBoolean
            Get
                Return Me.AllowRepliesField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.AllowRepliesField.Equals(value) <> True) Then
                    Me.AllowRepliesField = value
                    Me.RaisePropertyChanged("AllowReplies")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AllowScripting is required and sorts last among the Allow* members ('S' 0x53 after 'R'
        ''' 0x52).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property AllowScripting() As EntityBoolean
            Get
                Return Me.AllowScriptingField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.AllowScriptingField.Equals(value) <> True) Then
                    Me.AllowScriptingField = value
                    Me.RaisePropertyChanged("AllowScripting")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ApplicationID sorts before ApprovalRole: after "App", 'l' (0x6C) comes before 'r'
        ''' (0x72). Renaming either property can swap their wire order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ApplicationID() As EntityGuid
            Get
                Return Me.ApplicationIDField
            End Get
            Set(ByVal value As EntityGuid)
                If (Me.ApplicationIDField.Equals(value) <> True) Then
                    Me.ApplicationIDField = value
                    Me.RaisePropertyChanged("ApplicationID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A name that is a prefix of another sorts first. So ApprovalRole, ApprovalRoleLevel and
        ''' ApprovalRoleReferencePoint are written in that order, and all three are optional.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ApprovalRole() As EntityInteger
            Get
                Return Me.ApprovalRoleField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.ApprovalRoleField.Equals(value) <> True) Then
                    Me.ApprovalRoleField = value
                    Me.RaisePropertyChanged("ApprovalRole")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ApprovalRoleLevel is an EntityInteger and ApprovalRoleReferencePoint an EntityString.
        ''' Nothing here requires the level to be set when the role is.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ApprovalRoleLevel() As EntityInteger
            Get
                Return Me.ApprovalRoleLevelField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.ApprovalRoleLevelField.Equals(value) <> True) Then
                    Me.ApprovalRoleLevelField = value
                    Me.RaisePropertyChanged("ApprovalRoleLevel")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ApprovalRoleReferencePoint is the last Ap* member. ArchiveDays follows because "Ap"
        ''' sorts before "Ar" ('p' 0x70 before 'r' 0x72).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ApprovalRoleReferencePoint() As EntityString
            Get
                Return Me.ApprovalRoleReferencePointField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ApprovalRoleReferencePointField.Equals(value) <> True) Then
                    Me.ApprovalRoleReferencePointField = value
                    Me.RaisePropertyChanged("ApprovalRoleReferencePoint")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This value is required on the wire, independent of DaysBeforeDeletion. Nothing in this
        ''' class relates the two counts.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property ArchiveDays() As EntityInteger
            Get
                Return Me.ArchiveDaysField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.ArchiveDaysField.Equals(value) <> True) Then
                    Me.ArchiveDaysField = value
                    Me.RaisePropertyChanged("ArchiveDays")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ArchiveMethods is a required EntityString, so an incoming message without it fails even
        ''' when ArchiveDays is present.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property ArchiveMethods() As EntityString
            Get
                Return Me.ArchiveMethodsField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ArchiveMethodsField.Equals(value) <> True) Then
                    Me.ArchiveMethodsField = value
                    Me.RaisePropertyChanged("ArchiveMethods")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AssortmentDefault follows ArchiveMethods because "Ar" sorts before "As". It is the last
        ''' A member before the C group.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property AssortmentDefault() As EntityInteger
            Get
                Return Me.AssortmentDefaultField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.AssortmentDefaultField.Equals(value) <> True) Then
                    Me.AssortmentDefaultField = value
                    Me.RaisePropertyChanged("AssortmentDefault")
                End If
            End Set
        End Property

        ''' <summary>
        ''' CreatedDate, Creator and the other audit members are all optional. A message may carry
        ''' any subset of them.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatedDate() As EntityDateTime
            Get
                Return Me.CreatedDateField
            End Get
            Set(ByVal value As EntityDateTime)
                If (Me.CreatedDateField.Equals(value) <> True) Then
                    Me.CreatedDateField = value
                    Me.RaisePropertyChanged("CreatedDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Creator follows CreatedDate because after "Create", 'd' (0x64) comes before 'o' (0x6F).
        ''' It precedes CreatorFullName, which extends its name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Creator() As EntityInteger
            Get
                Return Me.CreatorField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.CreatorField.Equals(value) <> True) Then
                    Me.CreatorField = value
                    Me.RaisePropertyChanged("Creator")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Creator and CreatorFullName are separate members. Setting one neither updates the other
        ''' nor raises a notification for it. The same holds for Manager, Modifier, Policy and each
        ''' CreatorRoleLevelN with its Description.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatorFullName() As EntityString
            Get
                Return Me.CreatorFullNameField
            End Get
            Set(ByVal value As EntityString)
                If (Me.CreatorFullNameField.Equals(value) <> True) Then
                    Me.CreatorFullNameField = value
                    Me.RaisePropertyChanged("CreatorFullName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The three CreatorRole members and the three CreatorRoleLevel members are independent
        ''' values. This class does not enforce that they are filled in order or are distinct.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatorRole1() As EntityInteger
            Get
                Return Me.CreatorRole1Field
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.CreatorRole1Field.Equals(value) <> True) Then
                    Me.CreatorRole1Field = value
                    Me.RaisePropertyChanged("CreatorRole1")
                End If
            End Set
        End Property

        ''' <summary>
        ''' CreatorRole2 sorts between CreatorRole1 and CreatorRole3 by its digit ('1' 0x31, '2'
        ''' 0x32, '3' 0x33).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatorRole2() As EntityInteger
            Get
                Return Me.CreatorRole2Field
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.CreatorRole2Field.Equals(value) <> True) Then
                    Me.CreatorRole2Field = value
                    Me.RaisePropertyChanged("CreatorRole2")
                End If
            End Set
        End Property

        ''' <summary>
        ''' CreatorRole3 is written before CreatorRoleLevel1. After "CreatorRole", the digit '3'
        ''' (0x33) sorts before 'L' (0x4C).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatorRole3() As EntityInteger
            Get
                Return Me.CreatorRole3Field
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.CreatorRole3Field.Equals(value) <> True) Then
                    Me.CreatorRole3Field = value
                    Me.RaisePropertyChanged("CreatorRole3")
                End If
            End Set
        End Property

        ''' <summary>
        ''' All three CreatorRoleN members precede the CreatorRoleLevelN members on the wire, so the
        ''' wire order is not 1, Level1, 2, Level2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatorRoleLevel1() As EntityInteger
            Get
                Return Me.CreatorRoleLevel1Field
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.CreatorRoleLevel1Field.Equals(value) <> True) Then
                    Me.CreatorRoleLevel1Field = value
                    Me.RaisePropertyChanged("CreatorRoleLevel1")
                End If
            End Set
        End Property

        ''' <summary>
        ''' CreatorRoleLevel1Description comes directly after CreatorRoleLevel1, which is its
        ''' prefix, and before CreatorRoleLevel2, because '1' (0x31) sorts before '2' (0x32).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatorRoleLevel1Description() As EntityString
            Get
                Return Me.CreatorRoleLevel1DescriptionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.CreatorRoleLevel1DescriptionField.Equals(value) <> True) Then
                    Me.CreatorRoleLevel1DescriptionField = value
                    Me.RaisePropertyChanged("CreatorRoleLevel1Description")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatorRoleLevel2() As EntityInteger
            Get
                Return Me.CreatorRoleLevel2Field
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.CreatorRoleLevel2Field.Equals(value) <> True) Then
                    Me.CreatorRoleLevel2Field = value
                    Me.RaisePropertyChanged("CreatorRoleLevel2")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Each description is written right after its level. The order runs Level1,
        ''' Level1Description, Level2, Level2Description, Level3, Level3Description.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatorRoleLevel2Description() As EntityString
            Get
                Return Me.CreatorRoleLevel2DescriptionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.CreatorRoleLevel2DescriptionField.Equals(value) <> True) Then
                    Me.CreatorRoleLevel2DescriptionField = value
                    Me.RaisePropertyChanged("CreatorRoleLevel2Description")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatorRoleLevel3() As EntityInteger
            Get
                Return Me.CreatorRoleLevel3Field
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.CreatorRoleLevel3Field.Equals(value) <> True) Then
                    Me.CreatorRoleLevel3Field = value
                    Me.RaisePropertyChanged("CreatorRoleLevel3")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatorRoleLevel3Description() As EntityString
            Get
                Return Me.CreatorRoleLevel3DescriptionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.CreatorRoleLevel3DescriptionField.Equals(value) <> True) Then
                    Me.CreatorRoleLevel3DescriptionField = value
                    Me.RaisePropertyChanged("CreatorRoleLevel3Description")
                End If
            End Set
        End Property

        ''' <summary>
        ''' CreatorSecurityLevel is the only required Creator* member. It is written after
        ''' CreatorRoleLevel3Description because after "Creator", 'R' (0x52) comes before 'S'
        ''' (0x53).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property CreatorSecurityLevel() As EntityInteger
            Get
                Return Me.CreatorSecurityLevelField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.CreatorSecurityLevelField.Equals(value) <> True) Then
                    Me.CreatorSecurityLevelField = value
                    Me.RaisePropertyChanged("CreatorSecurityLevel")
                End If
            End Set
        End Property

        ''' <summary>
        ''' DaysBeforeDeletion is required and precedes every Default* member. Nothing here compares
        ''' it with ArchiveDays or AllowCheckoutDays.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property DaysBeforeDeletion() As EntityInteger
            Get
                Return Me.DaysBeforeDeletionField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.DaysBeforeDeletionField.Equals(value) <> True) Then
                    Me.DaysBeforeDeletionField = value
                    Me.RaisePropertyChanged("DaysBeforeDeletion")
                End If
            End Set
        End Property

        ''' <summary>
        ''' DefaultCategory and DefaultSubCategory are both optional EntityGuids. On the wire they
        ''' are split apart by DefaultGroupID and the two security levels.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property DefaultCategory() As EntityGuid
            Get
                Return Me.DefaultCategoryField
            End Get
            Set(ByVal value As EntityGuid)
                If (Me.DefaultCategoryField.Equals(value) <> True) Then
                    Me.DefaultCategoryField = value
                    Me.RaisePropertyChanged("DefaultCategory")
                End If
            End Set
        End Property

        ''' <summary>
        ''' DefaultGroupID is an optional EntityInteger. It sorts between DefaultCategory ('C' 0x43)
        ''' and DefaultSecurityLevel ('S' 0x53).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property DefaultGroupID() As EntityInteger
            Get
                Return Me.DefaultGroupIDField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.DefaultGroupIDField.Equals(value) <> True) Then
                    Me.DefaultGroupIDField = value
                    Me.RaisePropertyChanged("DefaultGroupID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' DefaultSecurityLevel and DefaultSecurityLevelTo are both required. Nothing here checks
        ''' that one does not exceed the other, so any ordering rule must be applied by the caller.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property DefaultSecurityLevel() As EntityInteger
            Get
                Return Me.DefaultSecurityLevelField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.DefaultSecurityLevelField.Equals(value) <> True) Then
                    Me.DefaultSecurityLevelField = value
                    Me.RaisePropertyChanged("DefaultSecurityLevel")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This member sorts directly after DefaultSecurityLevel on the wire, because "To" extends
        ''' that name. See the ordering rule on the class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property DefaultSecurityLevelTo() As EntityInteger
            Get
                Return Me.DefaultSecurityLevelToField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.DefaultSecurityLevelToField.Equals(value) <> True) Then
                    Me.DefaultSecurityLevelToField = value
                    Me.RaisePropertyChanged("DefaultSecurityLevelTo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' DefaultSubCategory follows DefaultSecurityLevelTo because "DefaultSe" and "DefaultSu"
        ''' differ at 'e' (0x65) versus 'u' (0x75). It is optional, unlike the two members before
        ''' it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property DefaultSubCategory() As EntityGuid
            Get
                Return Me.DefaultSubCategoryField
            End Get
            Set(ByVal value As EntityGuid)
                If (Me.DefaultSubCategoryField.Equals(value) <> True) Then
                    Me.DefaultSubCategoryField = value
                    Me.RaisePropertyChanged("DefaultSubCategory")
                End If
            End Set
        End Property

        ''' <summary>
        ''' DeleteRights follows every Default* member: "Def" versus "Del", and 'f' (0x66) comes
        ''' before 'l' (0x6C). It is required.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property DeleteRights() As EntityString
            Get
                Return Me.DeleteRightsField
            End Get
            Set(ByVal value As EntityString)
                If (Me.DeleteRightsField.Equals(value) <> True) Then
                    Me.DeleteRightsField = value
                    Me.RaisePropertyChanged("DeleteRights")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The singular EditRightType* members precede EditRights. After "EditRight", 'T' (0x54)
        ''' sorts before 's' (0x73), so the role level and reference point are written first.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property EditRightTypeRoleLevel() As EntityInteger
            Get
                Return Me.EditRightTypeRoleLevelField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.EditRightTypeRoleLevelField.Equals(value) <> True) Then
                    Me.EditRightTypeRoleLevelField = value
                    Me.RaisePropertyChanged("EditRightTypeRoleLevel")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EditRightTypeRoleReferencePoint follows EditRightTypeRoleLevel ('R' 0x52 after 'L'
        ''' 0x4C). It is an EntityString, while the level is an EntityInteger.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property EditRightTypeRoleReferencePoint() As EntityString
            Get
                Return Me.EditRightTypeRoleReferencePointField
            End Get
            Set(ByVal value As EntityString)
                If (Me.EditRightTypeRoleReferencePointField.Equals(value) <> True) Then
                    Me.EditRightTypeRoleReferencePointField = value
                    Me.RaisePropertyChanged("EditRightTypeRoleReferencePoint")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EditRights is required and sits between the singular EditRightType* members and the
        ''' plural EditRightsOwner, EditRightsType and EditRightsTypeValue.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property EditRights() As EntityString
            Get
                Return Me.EditRightsField
            End Get
            Set(ByVal value As EntityString)
                If (Me.EditRightsField.Equals(value) <> True) Then
                    Me.EditRightsField = value
                    Me.RaisePropertyChanged("EditRights")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EditRightsOwner is an optional EntityInteger. It sorts before EditRightsType because 'O'
        ''' (0x4F) comes before 'T' (0x54).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property EditRightsOwner() As EntityInteger
            Get
                Return Me.EditRightsOwnerField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.EditRightsOwnerField.Equals(value) <> True) Then
                    Me.EditRightsOwnerField = value
                    Me.RaisePropertyChanged("EditRightsOwner")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EditRightsType is an EntityInteger and EditRightsTypeValue an EntityString. This class
        ''' does not require the value to be set when the type is.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property EditRightsType() As EntityInteger
            Get
                Return Me.EditRightsTypeField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.EditRightsTypeField.Equals(value) <> True) Then
                    Me.EditRightsTypeField = value
                    Me.RaisePropertyChanged("EditRightsType")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property EditRightsTypeValue() As EntityString
            Get
                Return Me.EditRightsTypeValueField
            End Get
            Set(ByVal value As EntityString)
                If (Me.EditRightsTypeValueField.Equals(value) <> True) Then
                    Me.EditRightsTypeValueField = value
                    Me.RaisePropertyChanged("EditRightsTypeValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EditViewRights follows every EditRights* member because 'V' (0x56) sorts after 'R'
        ''' (0x52). It is the only boolean among the Edit* members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property EditViewRights() As EntityBoolean
            Get
                Return Me.EditViewRightsField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.EditViewRightsField.Equals(value) <> True) Then
                    Me.EditViewRightsField = value
                    Me.RaisePropertyChanged("EditViewRights")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EnableTagging is the last E member: "Ed" versus "En", and 'd' (0x64) comes before 'n'
        ''' (0x6E).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property EnableTagging() As EntityBoolean
            Get
                Return Me.EnableTaggingField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.EnableTaggingField.Equals(value) <> True) Then
                    Me.EnableTaggingField = value
                    Me.RaisePropertyChanged("EnableTagging")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property FinancialOurReference() As EntityInteger
            Get
                Return Me.FinancialOurReferenceField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.FinancialOurReferenceField.Equals(value) <> True) Then
                    Me.FinancialOurReferenceField = value
                    Me.RaisePropertyChanged("FinancialOurReference")
                End If
            End Set
        End Property

        ''' <summary>
        ''' FinancialSelection is an EntityString between two required EntityInteger references. A
        ''' message may leave it out while still carrying both references.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property FinancialSelection() As EntityString
            Get
                Return Me.FinancialSelectionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.FinancialSelectionField.Equals(value) <> True) Then
                    Me.FinancialSelectionField = value
                    Me.RaisePropertyChanged("FinancialSelection")
                End If
            End Set
        End Property

        ''' <summary>
        ''' FinancialYourReference is the last Financial* member. FullText follows because "Fi"
        ''' sorts before "Fu".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property FinancialYourReference() As EntityInteger
            Get
                Return Me.FinancialYourReferenceField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.FinancialYourReferenceField.Equals(value) <> True) Then
                    Me.FinancialYourReferenceField = value
                    Me.RaisePropertyChanged("FinancialYourReference")
                End If
            End Set
        End Property

        ''' <summary>
        ''' FullText is an EntityInteger, not an EntityBoolean like the Allow members. Keep that
        ''' type when mapping it to a check box or a flag.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property FullText() As EntityInteger
            Get
                Return Me.FullTextField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.FullTextField.Equals(value) <> True) Then
                    Me.FullTextField = value
                    Me.RaisePropertyChanged("FullText")
                End If
            End Set
        End Property

        ''' <summary>
        ''' GroupID is a required EntityGuid. A message without it fails to deserialize, whereas a
        ''' missing DefaultGroupID only leaves that member at its initial value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property GroupID() As EntityGuid
            Get
                Return Me.GroupIDField
            End Get
            Set(ByVal value As EntityGuid)
                ' Equality for this EntityGuid is whatever EntityGuid.Equals defines. A GroupID
                ' that compares equal raises no notification, even if GroupName has changed in the
                ' meantime.
                If (Me.GroupIDField.Equals(value) <> True) Then
                    Me.GroupIDField = value
                    Me.RaisePropertyChanged("GroupID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' GroupName follows GroupID ('I' 0x49 before 'N' 0x4E). Setting one does not update the
        ''' other, so a caller that changes the group must set both.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property GroupName() As EntityString
            Get
                Return Me.GroupNameField
            End Get
            Set(ByVal value As EntityString)
                If (Me.GroupNameField.Equals(value) <> True) Then
                    Me.GroupNameField = value
                    Me.RaisePropertyChanged("GroupName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ID is not required. A record may travel without one, and the property then returns the
        ''' field's initial value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ID() As EntityInteger
            Get
                Return Me.IDField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.IDField.Equals(value) <> True) Then
                    Me.IDField = value
                    Me.RaisePropertyChanged("ID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' IsSystemGenerated and SystemType are separate booleans. Changing one does not touch the
        ''' other.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property IsSystemGenerated() As EntityBoolean
            Get
                Return Me.IsSystemGeneratedField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.IsSystemGeneratedField.Equals(value) <> True) Then
                    Me.IsSystemGeneratedField = value
                    Me.RaisePropertyChanged("IsSystemGenerated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The Item* members are written as Default, Description, Label, Selection, Status.
        ''' "ItemDe" splits at 'f' (0x66) versus 's' (0x73), and "ItemS" splits at 'e' (0x65) versus
        ''' 't' (0x74).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ItemDefault() As EntityString
            Get
                Return Me.ItemDefaultField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ItemDefaultField.Equals(value) <> True) Then
                    Me.ItemDefaultField = value
                    Me.RaisePropertyChanged("ItemDefault")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ItemDescription() As EntityString
            Get
                Return Me.ItemDescriptionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ItemDescriptionField.Equals(value) <> True) Then
                    Me.ItemDescriptionField = value
                    Me.RaisePropertyChanged("ItemDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ItemLabel, like every Item* member, is an optional EntityString. The switch UseItem is a
        ''' required EntityInteger.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ItemLabel() As EntityString
            Get
                Return Me.ItemLabelField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ItemLabelField.Equals(value) <> True) Then
                    Me.ItemLabelField = value
                    Me.RaisePropertyChanged("ItemLabel")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ItemSelection() As EntityString
            Get
                Return Me.ItemSelectionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ItemSelectionField.Equals(value) <> True) Then
                    Me.ItemSelectionField = value
                    Me.RaisePropertyChanged("ItemSelection")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ItemStatus is the last Item* member. Layout follows as the first L member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ItemStatus() As EntityString
            Get
                Return Me.ItemStatusField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ItemStatusField.Equals(value) <> True) Then
                    Me.ItemStatusField = value
                    Me.RaisePropertyChanged("ItemStatus")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Layout is an EntityGuid and LayoutSubject an EntityString. The two are set and notified
        ''' separately.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Layout() As EntityGuid
            Get
                Return Me.LayoutField
            End Get
            Set(ByVal value As EntityGuid)
                If (Me.LayoutField.Equals(value) <> True) Then
                    Me.LayoutField = value
                    Me.RaisePropertyChanged("Layout")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property LayoutSubject() As EntityString
            Get
                Return Me.LayoutSubjectField
            End Get
            Set(ByVal value As EntityString)
                If (Me.LayoutSubjectField.Equals(value) <> True) Then
                    Me.LayoutSubjectField = value
                    Me.RaisePropertyChanged("LayoutSubject")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Manager is an EntityInteger and ManagerFullName an EntityString. Both are optional and
        ''' precede ManualEntry, which is required.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Manager() As EntityInteger
            Get
                Return Me.ManagerField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.ManagerField.Equals(value) <> True) Then
                    Me.ManagerField = value
                    Me.RaisePropertyChanged("Manager")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ManagerFullName() As EntityString
            Get
                Return Me.ManagerFullNameField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ManagerFullNameField.Equals(value) <> True) Then
                    Me.ManagerFullNameField = value
                    Me.RaisePropertyChanged("ManagerFullName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ManualEntry is required even though its neighbours Manager and ManagerFullName are not.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property ManualEntry() As EntityString
            Get
                Return Me.ManualEntryField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ManualEntryField.Equals(value) <> True) Then
                    Me.ManualEntryField = value
                    Me.RaisePropertyChanged("ManualEntry")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ModifiedDate sorts before Modifier: after "Modifie", 'd' (0x64) comes before 'r' (0x72).
        ''' Modifier then precedes ModifierFullName, which extends its name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ModifiedDate() As EntityDateTime
            Get
                Return Me.ModifiedDateField
            End Get
            Set(ByVal value As EntityDateTime)
                If (Me.ModifiedDateField.Equals(value) <> True) Then
                    Me.ModifiedDateField = value
                    Me.RaisePropertyChanged("ModifiedDate")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Modifier() As EntityInteger
            Get
                Return Me.ModifierField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.ModifierField.Equals(value) <> True) Then
                    Me.ModifierField = value
                    Me.RaisePropertyChanged("Modifier")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ModifierFullName() As EntityString
            Get
                Return Me.ModifierFullNameField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ModifierFullNameField.Equals(value) <> True) Then
                    Me.ModifierFullNameField = value
                    Me.RaisePropertyChanged("ModifierFullName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This member is required, like ActionOldMajorVersion and VersionType. Together they are
        ''' the mandatory versioning settings of the contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property NumberMajorVersionAllow() As EntityInteger
            Get
                ' Nothing here limits this count. Zero or a negative value is stored and sent like
                ' any other EntityInteger.
                Return Me.NumberMajorVersionAllowField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.NumberMajorVersionAllowField.Equals(value) <> True) Then
                    Me.NumberMajorVersionAllowField = value
                    Me.RaisePropertyChanged("NumberMajorVersionAllow")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The *Default members do not share a type. OpportunityDefault and AssortmentDefault are
        ''' EntityIntegers, ItemDefault and ProjectDefault are EntityStrings, and the two Sms_
        ''' defaults are EntityGuids.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property OpportunityDefault() As EntityInteger
            Get
                Return Me.OpportunityDefaultField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.OpportunityDefaultField.Equals(value) <> True) Then
                    Me.OpportunityDefaultField = value
                    Me.RaisePropertyChanged("OpportunityDefault")
                End If
            End Set
        End Property

        ''' <summary>
        ''' OpportunityDescription sorts between OpportunityDefault and OpportunitySelection:
        ''' "OpportunityDe" splits at 'f' (0x66) versus 's' (0x73), and 'D' sorts before 'S'.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property OpportunityDescription() As EntityString
            Get
                Return Me.OpportunityDescriptionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.OpportunityDescriptionField.Equals(value) <> True) Then
                    Me.OpportunityDescriptionField = value
                    Me.RaisePropertyChanged("OpportunityDescription")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property OpportunitySelection() As EntityString
            Get
                Return Me.OpportunitySelectionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.OpportunitySelectionField.Equals(value) <> True) Then
                    Me.OpportunitySelectionField = value
                    Me.RaisePropertyChanged("OpportunitySelection")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Policy and PolicyDescription are separate optional members. Assigning a new Policy
        ''' leaves PolicyDescription unchanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Policy() As EntityGuid
            Get
                Return Me.PolicyField
            End Get
            Set(ByVal value As EntityGuid)
                If (Me.PolicyField.Equals(value) <> True) Then
                    Me.PolicyField = value
                    Me.RaisePropertyChanged("Policy")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property PolicyDescription() As EntityString
            Get
                Return Me.PolicyDescriptionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.PolicyDescriptionField.Equals(value) <> True) Then
                    Me.PolicyDescriptionField = value
                    Me.RaisePropertyChanged("PolicyDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ProjectDefault is an EntityString, not an EntityGuid like Policy. It starts the Project*
        ''' group, which is ordered Default, Description, Selection.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ProjectDefault() As EntityString
            Get
                Return Me.ProjectDefaultField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ProjectDefaultField.Equals(value) <> True) Then
                    Me.ProjectDefaultField = value
                    Me.RaisePropertyChanged("ProjectDefault")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ProjectDescription() As EntityString
            Get
                Return Me.ProjectDescriptionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ProjectDescriptionField.Equals(value) <> True) Then
                    Me.ProjectDescriptionField = value
                    Me.RaisePropertyChanged("ProjectDescription")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ProjectSelection() As EntityString
            Get
                Return Me.ProjectSelectionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ProjectSelectionField.Equals(value) <> True) Then
                    Me.ProjectSelectionField = value
                    Me.RaisePropertyChanged("ProjectSelection")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The Resource* members are written as Label, Selection, Status, Type. "ResourceS" splits
        ''' at 'e' (0x65) versus 't' (0x74).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ResourceLabel() As EntityString
            Get
                Return Me.ResourceLabelField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ResourceLabelField.Equals(value) <> True) Then
                    Me.ResourceLabelField = value
                    Me.RaisePropertyChanged("ResourceLabel")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ResourceSelection() As EntityString
            Get
                Return Me.ResourceSelectionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ResourceSelectionField.Equals(value) <> True) Then
                    Me.ResourceSelectionField = value
                    Me.RaisePropertyChanged("ResourceSelection")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ResourceStatus() As EntityString
            Get
                Return Me.ResourceStatusField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ResourceStatusField.Equals(value) <> True) Then
                    Me.ResourceStatusField = value
                    Me.RaisePropertyChanged("ResourceStatus")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ResourceType is the last R member. SMS_Config_Code follows because every upper-case
        ''' second letter sorts before the lower-case ones after 'S'.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ResourceType() As EntityString
            Get
                Return Me.ResourceTypeField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ResourceTypeField.Equals(value) <> True) Then
                    Me.ResourceTypeField = value
                    Me.RaisePropertyChanged("ResourceType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The wire name keeps the upper-case SMS_ prefix. The element must be spelt exactly like
        ''' this, while the Sms_ members below use mixed case.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property SMS_Config_Code() As EntityString
            Get
                Return Me.SMS_Config_CodeField
            End Get
            Set(ByVal value As EntityString)
                If (Me.SMS_Config_CodeField.Equals(value) <> True) Then
                    Me.SMS_Config_CodeField = value
                    ' The literal keeps the upper-case SMS_ spelling. A notification named
                    ' "Sms_Config_Code" would not reach bindings on this property.
                    Me.RaisePropertyChanged("SMS_Config_Code")
                End If
            End Set
        End Property

        ''' <summary>
        ''' SMS_Contract_Number follows SMS_Config_Code and precedes ShowEditRightsInformation,
        ''' because 'M' (0x4D) sorts before 'h' (0x68).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property SMS_Contract_Number() As EntityString
            Get
                Return Me.SMS_Contract_NumberField
            End Get
            Set(ByVal value As EntityString)
                If (Me.SMS_Contract_NumberField.Equals(value) <> True) Then
                    Me.SMS_Contract_NumberField = value
                    Me.RaisePropertyChanged("SMS_Contract_Number")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ShowEditRightsInformation sits between the SMS_ and Sms_ members on the wire, because
        ''' 'M' (0x4D) &lt; 'h' (0x68) &lt; 'm' (0x6D). It is an optional EntityBoolean.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ShowEditRightsInformation() As EntityBoolean
            Get
                Return Me.ShowEditRightsInformationField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.ShowEditRightsInformationField.Equals(value) <> True) Then
                    Me.ShowEditRightsInformationField = value
                    Me.RaisePropertyChanged("ShowEditRightsInformation")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is a different element from SMS_Config_Code. It is a GUID default, while
        ''' SMS_Config_Code is a string, and the two sit apart in the ordinal member order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Sms_Config_Default() As EntityGuid
            Get
                Return Me.Sms_Config_DefaultField
            End Get
            Set(ByVal value As EntityGuid)
                If (Me.Sms_Config_DefaultField.Equals(value) <> True) Then
                    Me.Sms_Config_DefaultField = value
                    ' The mixed-case literal must match this property exactly.
                    ' "SMS_Config_Default" names no member in this class.
                    Me.RaisePropertyChanged("Sms_Config_Default")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sms_Config_Selection is an optional EntityString that sorts between Sms_Config_Default
        ''' ('D') and Sms_Config_Use ('U').
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Sms_Config_Selection() As EntityString
            Get
                Return Me.Sms_Config_SelectionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.Sms_Config_SelectionField.Equals(value) <> True) Then
                    Me.Sms_Config_SelectionField = value
                    Me.RaisePropertyChanged("Sms_Config_Selection")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sms_Config_Use is required even though its default and selection are optional.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property Sms_Config_Use() As EntityInteger
            Get
                Return Me.Sms_Config_UseField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.Sms_Config_UseField.Equals(value) <> True) Then
                    Me.Sms_Config_UseField = value
                    Me.RaisePropertyChanged("Sms_Config_Use")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sms_Contract_* follows Sms_Config_*: after "Sms_Con", 'f' (0x66) sorts before 't'
        ''' (0x74). Within each group the order is Default, Selection, Use.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Sms_Contract_Default() As EntityGuid
            Get
                Return Me.Sms_Contract_DefaultField
            End Get
            Set(ByVal value As EntityGuid)
                If (Me.Sms_Contract_DefaultField.Equals(value) <> True) Then
                    Me.Sms_Contract_DefaultField = value
                    Me.RaisePropertyChanged("Sms_Contract_Default")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Sms_Contract_Selection() As EntityString
            Get
                Return Me.Sms_Contract_SelectionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.Sms_Contract_SelectionField.Equals(value) <> True) Then
                    Me.Sms_Contract_SelectionField = value
                    Me.RaisePropertyChanged("Sms_Contract_Selection")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sms_Contract_Use is required, so an incoming message must carry it even when both
        ''' Sms_Contract_Default and Sms_Contract_Selection are absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property Sms_Contract_Use() As EntityInteger
            Get
                Return Me.Sms_Contract_UseField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.Sms_Contract_UseField.Equals(value) <> True) Then
                    Me.Sms_Contract_UseField = value
                    Me.RaisePropertyChanged("Sms_Contract_Use")
                End If
            End Set
        End Property

        ''' <summary>
        ''' SystemType follows every Sms_ member because 'm' (0x6D) sorts before 'y' (0x79). It is
        ''' an optional EntityBoolean.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property SystemType() As EntityBoolean
            Get
                Return Me.SystemTypeField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.SystemTypeField.Equals(value) <> True) Then
                    Me.SystemTypeField = value
                    Me.RaisePropertyChanged("SystemType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' TypeDescription is a required EntityString. An incoming message without it fails before
        ''' any caller sees the instance.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property TypeDescription() As EntityString
            Get
                Return Me.TypeDescriptionField
            End Get
            Set(ByVal value As EntityString)
                If (Me.TypeDescriptionField.Equals(value) <> True) Then
                    Me.TypeDescriptionField = value
                    Me.RaisePropertyChanged("TypeDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Most Use* members are required EntityIntegers. UseReports is a required EntityBoolean,
        ''' and UseOwner, UseSecurityApproval and UseVote are optional EntityBooleans. Do not assume
        ''' every Use* member shares one type or one requirement.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseAccount() As EntityInteger
            Get
                Return Me.UseAccountField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseAccountField.Equals(value) <> True) Then
                    Me.UseAccountField = value
                    Me.RaisePropertyChanged("UseAccount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UseAssortment follows UseAccount: "UseAc" versus "UseAs", and 'c' (0x63) comes before
        ''' 's' (0x73).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseAssortment() As EntityInteger
            Get
                Return Me.UseAssortmentField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseAssortmentField.Equals(value) <> True) Then
                    Me.UseAssortmentField = value
                    Me.RaisePropertyChanged("UseAssortment")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UseCompany has no companion *Default or *Selection member in this class. Its value is
        ''' the only company setting the contract carries.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseCompany() As EntityInteger
            Get
                Return Me.UseCompanyField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseCompanyField.Equals(value) <> True) Then
                    Me.UseCompanyField = value
                    Me.RaisePropertyChanged("UseCompany")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseItem() As EntityInteger
            Get
                Return Me.UseItemField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseItemField.Equals(value) <> True) Then
                    Me.UseItemField = value
                    Me.RaisePropertyChanged("UseItem")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UseLanguageID is a required EntityInteger. It sorts between UseItem ('I' 0x49) and
        ''' UseOpportunity ('O' 0x4F).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseLanguageID() As EntityInteger
            Get
                Return Me.UseLanguageIDField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseLanguageIDField.Equals(value) <> True) Then
                    Me.UseLanguageIDField = value
                    Me.RaisePropertyChanged("UseLanguageID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The order here is UseOpportunity, UseOrderNumber, UseOwner. 'p' (0x70) sorts before 'r'
        ''' (0x72), and 'r' sorts before 'w' (0x77).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseOpportunity() As EntityInteger
            Get
                Return Me.UseOpportunityField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseOpportunityField.Equals(value) <> True) Then
                    Me.UseOpportunityField = value
                    Me.RaisePropertyChanged("UseOpportunity")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseOrderNumber() As EntityInteger
            Get
                Return Me.UseOrderNumberField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseOrderNumberField.Equals(value) <> True) Then
                    Me.UseOrderNumberField = value
                    Me.RaisePropertyChanged("UseOrderNumber")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is an optional boolean among mostly required integer Use* members. Its absence from
        ''' a message is not an error.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property UseOwner() As EntityBoolean
            Get
                Return Me.UseOwnerField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.UseOwnerField.Equals(value) <> True) Then
                    Me.UseOwnerField = value
                    Me.RaisePropertyChanged("UseOwner")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UsePaymentReference precedes UseProject: after "UseP", 'a' (0x61) comes before 'r'
        ''' (0x72).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UsePaymentReference() As EntityInteger
            Get
                Return Me.UsePaymentReferenceField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UsePaymentReferenceField.Equals(value) <> True) Then
                    Me.UsePaymentReferenceField = value
                    Me.RaisePropertyChanged("UsePaymentReference")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseProject() As EntityInteger
            Get
                Return Me.UseProjectField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseProjectField.Equals(value) <> True) Then
                    Me.UseProjectField = value
                    Me.RaisePropertyChanged("UseProject")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UseReports is required but boolean, unlike its integer neighbours.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseReports() As EntityBoolean
            Get
                Return Me.UseReportsField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.UseReportsField.Equals(value) <> True) Then
                    Me.UseReportsField = value
                    Me.RaisePropertyChanged("UseReports")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UseResource follows UseReports: after "UseRe", 'p' (0x70) comes before 's' (0x73).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseResource() As EntityInteger
            Get
                Return Me.UseResourceField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseResourceField.Equals(value) <> True) Then
                    Me.UseResourceField = value
                    Me.RaisePropertyChanged("UseResource")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UseSecurityApproval is an optional EntityBoolean that precedes UseSerialNumber ("UseSe",
        ''' then 'c' before 'r'). UseShipmentMethod follows both, because 'e' sorts before 'h'.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property UseSecurityApproval() As EntityBoolean
            Get
                Return Me.UseSecurityApprovalField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.UseSecurityApprovalField.Equals(value) <> True) Then
                    Me.UseSecurityApprovalField = value
                    Me.RaisePropertyChanged("UseSecurityApproval")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseSerialNumber() As EntityInteger
            Get
                Return Me.UseSerialNumberField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseSerialNumberField.Equals(value) <> True) Then
                    Me.UseSerialNumberField = value
                    Me.RaisePropertyChanged("UseSerialNumber")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseShipmentMethod() As EntityInteger
            Get
                Return Me.UseShipmentMethodField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseShipmentMethodField.Equals(value) <> True) Then
                    Me.UseShipmentMethodField = value
                    Me.RaisePropertyChanged("UseShipmentMethod")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UseTransaction is a required EntityInteger, written after UseShipmentMethod and before
        ''' UseVote.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseTransaction() As EntityInteger
            Get
                Return Me.UseTransactionField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseTransactionField.Equals(value) <> True) Then
                    Me.UseTransactionField = value
                    Me.RaisePropertyChanged("UseTransaction")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UseVote is an optional EntityBoolean between two required EntityInteger switches.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property UseVote() As EntityBoolean
            Get
                Return Me.UseVoteField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.UseVoteField.Equals(value) <> True) Then
                    Me.UseVoteField = value
                    Me.RaisePropertyChanged("UseVote")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UseWarehouse is the last Use* member. Its name precedes "UsedIn..." because after "Use",
        ''' 'W' (0x57) sorts before 'd' (0x64).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property UseWarehouse() As EntityInteger
            Get
                Return Me.UseWarehouseField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.UseWarehouseField.Equals(value) <> True) Then
                    Me.UseWarehouseField = value
                    Me.RaisePropertyChanged("UseWarehouse")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This member is written after UseWarehouse, because ordinal comparison puts 'W' before
        ''' 'd'.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property UsedInStatisticReports() As EntityBoolean
            Get
                Return Me.UsedInStatisticReportsField
            End Get
            Set(ByVal value As EntityBoolean)
                If (Me.UsedInStatisticReportsField.Equals(value) <> True) Then
                    Me.UsedInStatisticReportsField = value
                    Me.RaisePropertyChanged("UsedInStatisticReports")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VersionType is required. An incoming message without it fails to deserialize.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property VersionType() As EntityString
            Get
                Return Me.VersionTypeField
            End Get
            Set(ByVal value As EntityString)
                If (Me.VersionTypeField.Equals(value) <> True) Then
                    Me.VersionTypeField = value
                    Me.RaisePropertyChanged("VersionType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ViewRightTypeRoleLevel and ViewRightTypeRoleReferencePoint precede the ViewRights*
        ''' members, because after "ViewRight", 'T' (0x54) comes before 's' (0x73).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ViewRightTypeRoleLevel() As EntityInteger
            Get
                Return Me.ViewRightTypeRoleLevelField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.ViewRightTypeRoleLevelField.Equals(value) <> True) Then
                    Me.ViewRightTypeRoleLevelField = value
                    Me.RaisePropertyChanged("ViewRightTypeRoleLevel")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ViewRightTypeRoleReferencePoint() As EntityString
            Get
                Return Me.ViewRightTypeRoleReferencePointField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ViewRightTypeRoleReferencePointField.Equals(value) <> True) Then
                    Me.ViewRightTypeRoleReferencePointField = value
                    Me.RaisePropertyChanged("ViewRightTypeRoleReferencePoint")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ViewRightsOwner is an optional EntityInteger. The Owner, Type, TypeValue order matches
        ''' the EditRights* members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ViewRightsOwner() As EntityInteger
            Get
                Return Me.ViewRightsOwnerField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.ViewRightsOwnerField.Equals(value) <> True) Then
                    Me.ViewRightsOwnerField = value
                    Me.RaisePropertyChanged("ViewRightsOwner")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ViewRightsType() As EntityInteger
            Get
                Return Me.ViewRightsTypeField
            End Get
            Set(ByVal value As EntityInteger)
                If (Me.ViewRightsTypeField.Equals(value) <> True) Then
                    Me.ViewRightsTypeField = value
                    Me.RaisePropertyChanged("ViewRightsType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ViewRightsTypeValue is the last member of the contract. Any element after it that the
        ''' contract does not name ends up in ExtensionData.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ViewRightsTypeValue() As EntityString
            Get
                Return Me.ViewRightsTypeValueField
            End Get
            Set(ByVal value As EntityString)
                If (Me.ViewRightsTypeValueField.Equals(value) <> True) Then
                    Me.ViewRightsTypeValueField = value
                    Me.RaisePropertyChanged("ViewRightsTypeValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' In VB, RaiseEvent with no subscribers does nothing, so setters work the same on
        ''' instances that nobody is bound to.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The string passed here must match the property name exactly, including the SMS_ and Sms_
        ''' casing. Bindings match on that name, and a misspelt one updates nothing and raises no
        ''' error. Handlers run synchronously on the setter's thread, before the setter returns. The
        ''' method is Protected so derived types can raise notifications for their own members.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A new PropertyChangedEventArgs is created for each notification. Me is passed as the
            ' sender, so one handler attached to several DocumentTypeData instances can tell which
            ' one changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
