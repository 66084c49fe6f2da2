' Declares the data contract that carries one document record for the DocumentManagement
' operations: one member per document field, plus three members that instruct the service. Each
' field is an Entity* wrapper rather than a plain value, so a member the message leaves out can be
' told apart from one that was sent. Members the service sends that this class does not declare
' are kept in ExtensionData and written back when the same instance is sent again, so a
' read-modify-send round trip keeps them.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization

Namespace Services.DocumentService

    ''' <summary>
    ''' Wire record of one document for the DocumentManagement contract. The add-in's DocumentData
    ''' is copied onto it property by property, by matching name and Entity* type, so each member
    ''' here carries the name of the DocumentData property it holds. A member that is not sent
    ''' arrives as the structure's default (Nothing value, IsDirty False).
    ''' </summary>
    <DataContract(Name:="DocumentManagementData", [Namespace]:="http://www.mimelor.com/schemas/entities/"),
     KnownType(GetType(Byte())), Serializable()>
    Public Class DocumentManagementData
        Implements IExtensibleDataObject

        ''' <summary>
        ''' ExtensionDataObject is not marked serializable, so without NonSerialized the
        ''' Serializable attribute on the class would make binary serialization of a record throw.
        ''' The data contract serializer fills this field through the ExtensionData property
        ''' instead.
        ''' </summary>
        <NonSerialized()>
        Private extensionDataField As ExtensionDataObject

        ''' <summary>
        ''' On read, the serializer stores members it does not recognize here and writes them back
        ''' on the next write. Copying a record field by field into a new instance drops them unless
        ''' this value is copied too.
        ''' </summary>
        Public Property ExtensionData() As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        ' The members that DocumentData holds under the same names.
        <DataMember()> Public Property ID As EntityGuid
        ''' <summary>
        ''' DocumentNumber is an EntityInteger while ParentDocumentNumber is an EntityString, so
        ''' moving one into the other needs a conversion.
        ''' </summary>
        <DataMember()> Public Property DocumentNumber As EntityInteger
        <DataMember()> Public Property Type As EntityInteger
        <DataMember()> Public Property TypeDescription As EntityString
        <DataMember()> Public Property Subject As EntityString
        <DataMember()> Public Property Version As EntityString
        <DataMember()> Public Property VersionToDealWith As EntityString
        <DataMember()> Public Property ActiveVersion As EntityString
        <DataMember()> Public Property VersionType As EntityString
        <DataMember()> Public Property IsSaveNewVersion As EntityBoolean
        <DataMember()> Public Property AllowToSaveNewVersion As EntityBoolean
        <DataMember()> Public Property AllowToCheckIn As EntityBoolean
        <DataMember()> Public Property AllowToCheckOut As EntityBoolean
        <DataMember()> Public Property AutoCheckOut As EntityBoolean
        <DataMember()> Public Property CheckedOut As EntityDateTime
        <DataMember()> Public Property CheckedOutBy As EntityInteger
        <DataMember()> Public Property CheckedOutByName As EntityString
        <DataMember()> Public Property Status As EntityInteger
        ''' <summary>
        ''' Status and SecurityLevel are integers on the wire. The StatusRecord and SecurityLevel
        ''' enumerations cast to and from them, for example Final as 20 or Project as 101, but
        ''' nothing here checks that a received number is a defined member. Inside this class the
        ''' name SecurityLevel means this property, so the enumeration must be qualified here.
        ''' </summary>
        <DataMember()> Public Property SecurityLevel As EntityInteger
        <DataMember()> Public Property LanguageID As EntityString
        <DataMember()> Public Property LanguageName As EntityString
        <DataMember()> Public Property FrontPageIntroductionText As EntityString
        <DataMember()> Public Property NewsType As EntityInteger
        <DataMember()> Public Property DeletionDate As EntityDateTime
        ''' <summary>
        ''' ProductReleaseOn and ProductReleaseTil are strings, not EntityDateTime like
        ''' DeletionDate, so any reading as a date happens outside this contract.
        ''' </summary>
        <DataMember()> Public Property ProductReleaseOn As EntityString
        <DataMember()> Public Property ProductReleaseTil As EntityString
        <DataMember()> Public Property CorporateTags As EntityString
        <DataMember()> Public Property UserTags As EntityString
        <DataMember()> Public Property ParentID As EntityGuid
        <DataMember()> Public Property ParentDocumentNumber As EntityString
        <DataMember()> Public Property ParentSubject As EntityString
        <DataMember()> Public Property AccountID As EntityGuid
        <DataMember()> Public Property AccountCode As EntityString
        <DataMember()> Public Property AccountName As EntityString
        <DataMember()> Public Property AccountEmail As EntityString
        <DataMember()> Public Property AccountContactID As EntityGuid
        <DataMember()> Public Property AccountContactFullName As EntityString
        <DataMember()> Public Property AccountContactEmail As EntityString
        ''' <summary>
        ''' Key types differ by entity. Account, contact, parent, serial number and transaction keys
        ''' are EntityGuid, while opportunity, resource and assortment keys are EntityInteger. A
        ''' copy that matches by name and type needs the DocumentData property to have the same
        ''' type.
        ''' </summary>
        <DataMember()> Public Property OpportunityID As EntityInteger
        <DataMember()> Public Property OpportunityCode As EntityString
        <DataMember()> Public Property OpportunityDescription As EntityString
        <DataMember()> Public Property ResourceID As EntityInteger
        <DataMember()> Public Property ResourceFullName As EntityString
        <DataMember()> Public Property ResourceEmail As EntityString
        <DataMember()> Public Property ProjectNumber As EntityString
        <DataMember()> Public Property ProjectDescription As EntityString
        <DataMember()> Public Property ProjectDivision As EntityString
        <DataMember()> Public Property Division As EntityString
        <DataMember()> Public Property DivisionName As EntityString
        <DataMember()> Public Property ItemCode As EntityString
        <DataMember()> Public Property ItemName As EntityString
        <DataMember()> Public Property ItemSerialNumberID As EntityGuid
        <DataMember()> Public Property ItemSerialNumberCode As EntityString
        <DataMember()> Public Property ItemSerialNumberName As EntityString
        <DataMember()> Public Property AssortmentID As EntityInteger
        <DataMember()> Public Property AssortmentCode As EntityString
        <DataMember()> Public Property AssortmentDescription As EntityString
        <DataMember()> Public Property TransactionID As EntityGuid
        <DataMember()> Public Property TransactionDescription As EntityString
        <DataMember()> Public Property Owner As EntityInteger
        <DataMember()> Public Property OwnerFullname As EntityString
        <DataMember()> Public Property OwnerType As EntityInteger
        <DataMember()> Public Property OwnerTypeValue As EntityString
        <DataMember()> Public Property OwnerTypeRoleLevel As EntityInteger
        <DataMember()> Public Property OwnerTypeRoleRefPoint As EntityString
        <DataMember()> Public Property ViewRightsOwner As EntityInteger
        <DataMember()> Public Property ViewRightsOwnerFullName As EntityString
        <DataMember()> Public Property ViewRightsType As EntityInteger
        <DataMember()> Public Property ViewRightsTypeValue As EntityString
        ''' <summary>
        ''' The view-rights role members are spelled ViewRightType, unlike ViewRightsType above.
        ''' That spelling is both the wire name and the name matched when copying, so it must stay
        ''' the same on both sides.
        ''' </summary>
        <DataMember()> Public Property ViewRightTypeRoleLevel As EntityInteger
        <DataMember()> Public Property ViewRightTypeRoleRefPoint As EntityString
        <DataMember()> Public Property IsMailDocument As EntityBoolean
        <DataMember()> Public Property MailFrom As EntityString
        <DataMember()> Public Property MailTo As EntityString
        <DataMember()> Public Property MailCC As EntityString
        <DataMember()> Public Property MailSubject As EntityString
        <DataMember()> Public Property MailOnBehalf As EntityString
        ''' <summary>
        ''' MailSentOn is the only Mail member with a date type. The others, including
        ''' MailConversationIndex, travel as text.
        ''' </summary>
        <DataMember()> Public Property MailSentOn As EntityDateTime
        <DataMember()> Public Property MailConversationIndex As EntityString

        ' Service instructions.
        <DataMember()> Public Property IncludeDocumentBody As EntityBoolean
        <DataMember()> Public Property BodyMessageID As EntityGuid
        ''' <summary>
        ''' The order of members in this class does not shape the message. With no Order value, the
        ''' serializer writes data members alphabetically, so a new member can be added anywhere in
        ''' the list.
        ''' </summary>
        <DataMember()> Public Property Images As EntityString

    End Class

End Namespace
