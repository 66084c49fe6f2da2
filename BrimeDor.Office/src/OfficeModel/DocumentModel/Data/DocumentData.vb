' Holds one document as the add-ins edit it, pairing change-tracked values exchanged with the
' document service with untracked values kept only on the client. Every service property setter
' hands its name, the old value and the new value to the inherited OnSetDirty, and stores the new
' value only when that call returns True; client property setters assign their fields directly.
' Type, EnableDocumentTypeAutoRetrieval, GetDocumentTypeDefinition and ClearDocumentType together
' keep TypeDefinition in step with the type number, loading it through DocumentTypeDataLayer.
' CheckInOutMode drives the AllowToCheckIn and AllowToCheckOut flags. ResetAsNewDocument wipes the
' server identity and then recomputes every dirty flag by reflection over the inherited
' MetadataProperties list.
Imports System.Xml.Serialization

Namespace OfficeModel.DocumentModel.Data

    ''' <summary>
    ''' One document as the add-ins work on it: the values sent to and read from the document
    ''' service (by the same names as DocumentManagementData's members), and what stays on the
    ''' client: its server, type definition, body, images, attachments and account mappings.
    ''' Each setter marks the property dirty through OnSetDirty; only dirty properties are sent.
    ''' </summary>
    <Serializable()> _
    Public Class DocumentData
        Inherits OfficeDataBase(Of DocumentData)

        ''' <summary>How a document type uses a field (DocumentTypeData.UseOpportunity, UseResource, ...).</summary>
        Public Enum UsageModes
            ''' <summary>
            ''' The numbers 0, 1 and 2 are the stored values; None, at 0, is also what an unassigned
            ''' UsageModes variable holds, since Visual Basic enums default to zero.
            ''' </summary>
            None = 0
            [Optional] = 1
            Mandatory = 2
        End Enum

        ''' <summary>How a document type uses the account field (DocumentTypeData.UseAccount).</summary>
        Public Enum AccountModes
            ''' <summary>
            ''' Kept as its own enum with the same three numbers as UsageModes, so a value cast from
            ''' one to the other keeps its meaning: 2 is Mandatory in both.
            ''' </summary>
            None = 0
            [Optional] = 1
            Mandatory = 2
        End Enum

#Region "Private Variables"

        ''' <summary>
        ''' Backing fields of the service properties. Within this class each one is written only by
        ''' its own property setter, after OnSetDirty has returned True, so a field holds the last
        ''' value the base class accepted, or its type's default if none was.
        ''' </summary>
        Private _id As Guid
        Private _documentNumber As Integer
        Private _type As Integer
        Private _typeDescription As String
        Private _subject As String
        Private _version As String
        Private _versionToDealWith As String
        Private _activeVersion As String
        Private _versionType As String
        Private _isSaveNewVersion As Boolean
        Private _allowToSaveNewVersion As Boolean
        Private _allowToCheckIn As Boolean
        Private _allowToCheckOut As Boolean
        Private _autoCheckOut As Boolean
        ''' <summary>
        ''' Starts at Date.MinValue, the same value ResetAsNewDocument writes back when it clears
        ''' the check-out.
        ''' </summary>
        Private _checkedOut As Date
        Private _checkedOutBy As Integer
        Private _checkedOutByName As String
        Private _status As Integer
        Private _securityLevel As Integer
        Private _languageID As String
        Private _languageName As String
        Private _frontPageIntroductionText As String
        Private _newsType As Integer
        Private _deletionDate As Date
        Private _productReleaseOn As String
        Private _productReleaseTil As String
        Private _corporateTags As String
        Private _userTags As String
        Private _parentID As Guid
        Private _parentDocumentNumber As String
        Private _parentSubject As String
        Private _accountID As Guid
        Private _accountCode As String
        Private _accountName As String
        Private _accountEmail As String
        Private _accountContactID As Guid
        Private _accountContactFullName As String
        Private _accountContactEmail As String
        Private _opportunityID As Integer
        Private _opportunityCode As String
        Private _opportunityDescription As String
        Private _resourceID As Integer
        Private _resourceFullName As String
        Private _resourceEmail As String
        Private _projectNumber As String
        Private _projectDescription As String
        Private _projectDivision As String
        Private _division As String
        Private _divisionName As String
        Private _itemCode As String
        Private _itemName As String
        Private _itemSerialNumberID As Guid
        Private _itemSerialNumberCode As String
        Private _itemSerialNumberName As String
        Private _assortmentID As Integer
        Private _assortmentCode As String
        Private _assortmentDescription As String
        Private _transactionID As Guid
        Private _transactionDescription As String
        Private _owner As Integer
        Private _ownerFullname As String
        Private _ownerType As Integer
        Private _ownerTypeValue As String
        Private _ownerTypeRoleLevel As Integer
        Private _ownerTypeRoleRefPoint As String
        Private _viewRightsOwner As Integer
        Private _viewRightsOwnerFullName As String
        Private _viewRightsType As Integer
        Private _viewRightsTypeValue As String
        Private _viewRightTypeRoleLevel As Integer
        Private _viewRightTypeRoleRefPoint As String
        Private _isMailDocument As Boolean
        Private _mailFrom As String
        Private _mailTo As String
        Private _mailCC As String
        Private _mailSubject As String
        Private _mailOnBehalf As String
        Private _mailSentOn As Date
        Private _mailConversationIndex As String
        ''' <summary>
        ''' Client fields from here down are assigned directly; their setters never call OnSetDirty
        ''' for the field they store.
        ''' </summary>
        Private _serverURL As String
        Private _isSavedToSynergy As Boolean
        Private _enableDocumentTypeAutoRetrieval As Boolean
        ''' <summary>
        ''' Replaced by GetDocumentTypeDefinition and cleared by ClearDocumentType, as well as set
        ''' through its own property.
        ''' </summary>
        Private _typeDefinition As DocumentTypeData
        Private _documentBody As FileDetail
        ''' <summary>
        ''' The three lists are created with the instance, so a new document starts with empty, not
        ''' Nothing, image, attachment and mapping lists. A setter given a list keeps that same list
        ''' object, so later changes the caller makes to it show up here.
        ''' </summary>
        Private _documentBodyImages As New List(Of FileDetail)
        Private _attachments As New List(Of FileDetail)
        Private _accountMappingDataList As New List(Of ContactPersonData)
        ''' <summary>
        ''' Starts at the enum's zero value without touching AllowToCheckIn or AllowToCheckOut;
        ''' those flags follow the mode only once CheckInOutMode is assigned.
        ''' </summary>
        Private _checkInOutMode As Common.CheckInOutMode
#End Region

#Region "Service Properties"

        ''' <summary>
        ''' Each service property below has the same shape: the getter returns the field, and the
        ''' setter passes the property's own name, the current field and the new value to
        ''' OnSetDirty.
        ''' </summary>
        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                ' The field changes only when OnSetDirty returns True. On False the assignment is
                ' dropped and the old value stays, so a caller cannot assume that a set always
                ' sticks.
                If OnSetDirty("ID", _id, value) Then
                    _id = value
                End If
            End Set
        End Property

        Public Property DocumentNumber() As Integer
            Get
                Return _documentNumber
            End Get
            Set(ByVal value As Integer)
                ' DocumentNumber is an Integer, so the 0 that ResetAsNewDocument writes still
                ' counts as a held value and ends marked dirty, unlike ID's Guid.Empty.
                If OnSetDirty("DocumentNumber", _documentNumber, value) Then
                    _documentNumber = value
                End If
            End Set
        End Property

        ''' <summary>The document type; with EnableDocumentTypeAutoRetrieval a new type also loads its TypeDefinition.</summary>
        Public Property Type() As Integer
            Get
                Return _type
            End Get
            Set(ByVal value As Integer)
                ' Unlike the other service setters, this one has a side effect, and only when
                ' OnSetDirty accepts the change: a rejected value also skips the definition
                ' reload.
                If OnSetDirty("Type", _type, value) Then
                    _type = value
                    ' _type must be assigned first because GetDocumentTypeDefinition reads the
                    ' field. With auto-retrieval on, going from 3 to 7 stores 7 and then retrieves
                    ' type 7, while going to 0 sets TypeDefinition to Nothing. With auto-retrieval
                    ' off, TypeDefinition keeps describing the previous type until it is loaded
                    ' again.
                    If _enableDocumentTypeAutoRetrieval Then GetDocumentTypeDefinition()
                End If
            End Set
        End Property

        Public Property TypeDescription() As String
            Get
                Return _typeDescription
            End Get
            Set(ByVal value As String)
                ' TypeDescription is tracked on its own. Setting Type does not change it, so the
                ' two can differ until a caller sets both, as ClearDocumentType does.
                If OnSetDirty("TypeDescription", _typeDescription, value) Then
                    _typeDescription = value
                End If
            End Set
        End Property

        Public Property Subject() As String
            Get
                Return _subject
            End Get
            Set(ByVal value As String)
                If OnSetDirty("Subject", _subject, value) Then
                    _subject = value
                End If
            End Set
        End Property

        Public Property Version() As String
            Get
                Return _version
            End Get
            Set(ByVal value As String)
                ' Version and ActiveVersion are cleared to String.Empty by ResetAsNewDocument, and
                ' an empty string ends that method not dirty, the same as Nothing.
                If OnSetDirty("Version", _version, value) Then
                    _version = value
                End If
            End Set
        End Property

        Public Property VersionToDealWith() As String
            Get
                Return _versionToDealWith
            End Get
            Set(ByVal value As String)
                ' VersionToDealWith and VersionType are left alone by ResetAsNewDocument; if they
                ' hold text, they end that method marked dirty.
                If OnSetDirty("VersionToDealWith", _versionToDealWith, value) Then
                    _versionToDealWith = value
                End If
            End Set
        End Property

        Public Property ActiveVersion() As String
            Get
                Return _activeVersion
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ActiveVersion", _activeVersion, value) Then
                    _activeVersion = value
                End If
            End Set
        End Property

        Public Property VersionType() As String
            Get
                Return _versionType
            End Get
            Set(ByVal value As String)
                If OnSetDirty("VersionType", _versionType, value) Then
                    _versionType = value
                End If
            End Set
        End Property

        Public Property IsSaveNewVersion() As Boolean
            Get
                Return _isSaveNewVersion
            End Get
            Set(ByVal value As Boolean)
                ' A Boolean such as this one is never Nothing, so ResetAsNewDocument marks it
                ' dirty even when it is False, as long as it appears in MetadataProperties.
                If OnSetDirty("IsSaveNewVersion", _isSaveNewVersion, value) Then
                    _isSaveNewVersion = value
                End If
            End Set
        End Property

        Public Property AllowToSaveNewVersion() As Boolean
            Get
                Return _allowToSaveNewVersion
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("AllowToSaveNewVersion", _allowToSaveNewVersion, value) Then
                    _allowToSaveNewVersion = value
                End If
            End Set
        End Property

        Public Property AllowToCheckIn() As Boolean
            Get
                Return _allowToCheckIn
            End Get
            Set(ByVal value As Boolean)
                ' Besides direct calls, the CheckInOutMode setter writes this property, so that
                ' change passes the same OnSetDirty check and is tracked like any other.
                If OnSetDirty("AllowToCheckIn", _allowToCheckIn, value) Then
                    _allowToCheckIn = value
                End If
            End Set
        End Property

        Public Property AllowToCheckOut() As Boolean
            Get
                Return _allowToCheckOut
            End Get
            Set(ByVal value As Boolean)
                ' Made True only by the CheckOut mode through CheckInOutMode; any other mode
                ' written there sets it back to False.
                If OnSetDirty("AllowToCheckOut", _allowToCheckOut, value) Then
                    _allowToCheckOut = value
                End If
            End Set
        End Property

        Public Property AutoCheckOut() As Boolean
            Get
                Return _autoCheckOut
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("AutoCheckOut", _autoCheckOut, value) Then
                    _autoCheckOut = value
                End If
            End Set
        End Property

        Public Property CheckedOut() As Date
            Get
                Return _checkedOut
            End Get
            Set(ByVal value As Date)
                ' Written by ResetAsNewDocument with Date.MinValue and by CopyCheckOutInfo with
                ' the server's value, both through this setter.
                If OnSetDirty("CheckedOut", _checkedOut, value) Then
                    _checkedOut = value
                End If
            End Set
        End Property

        Public Property CheckedOutBy() As Integer
            Get
                Return _checkedOutBy
            End Get
            Set(ByVal value As Integer)
                ' CheckedOutBy, like CheckedOut and CheckedOutByName, is also copied from a
                ' server-returned document by CopyCheckOutInfo.
                If OnSetDirty("CheckedOutBy", _checkedOutBy, value) Then
                    _checkedOutBy = value
                End If
            End Set
        End Property

        Public Property CheckedOutByName() As String
            Get
                Return _checkedOutByName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("CheckedOutByName", _checkedOutByName, value) Then
                    _checkedOutByName = value
                End If
            End Set
        End Property

        Public Property Status() As Integer
            Get
                Return _status
            End Get
            Set(ByVal value As Integer)
                ' Integer values such as Status are boxed and never Nothing in ResetAsNewDocument,
                ' so 0 counts as a held value there and is marked dirty.
                If OnSetDirty("Status", _status, value) Then
                    _status = value
                End If
            End Set
        End Property

        Public Property SecurityLevel() As Integer
            Get
                Return _securityLevel
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("SecurityLevel", _securityLevel, value) Then
                    _securityLevel = value
                End If
            End Set
        End Property

        Public Property LanguageID() As String
            Get
                Return _languageID
            End Get
            Set(ByVal value As String)
                If OnSetDirty("LanguageID", _languageID, value) Then
                    _languageID = value
                End If
            End Set
        End Property

        Public Property LanguageName() As String
            Get
                Return _languageName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("LanguageName", _languageName, value) Then
                    _languageName = value
                End If
            End Set
        End Property

        Public Property FrontPageIntroductionText() As String
            Get
                Return _frontPageIntroductionText
            End Get
            Set(ByVal value As String)
                If OnSetDirty("FrontPageIntroductionText", _frontPageIntroductionText, value) Then
                    _frontPageIntroductionText = value
                End If
            End Set
        End Property

        Public Property NewsType() As Integer
            Get
                Return _newsType
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("NewsType", _newsType, value) Then
                    _newsType = value
                End If
            End Set
        End Property

        Public Property DeletionDate() As Date
            Get
                Return _deletionDate
            End Get
            Set(ByVal value As Date)
                ' A Date that was never set is Date.MinValue, which ResetAsNewDocument counts as a
                ' value, so this property ends that method marked dirty.
                If OnSetDirty("DeletionDate", _deletionDate, value) Then
                    _deletionDate = value
                End If
            End Set
        End Property

        Public Property ProductReleaseOn() As String
            Get
                Return _productReleaseOn
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ProductReleaseOn", _productReleaseOn, value) Then
                    _productReleaseOn = value
                End If
            End Set
        End Property

        Public Property ProductReleaseTil() As String
            Get
                Return _productReleaseTil
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ProductReleaseTil", _productReleaseTil, value) Then
                    _productReleaseTil = value
                End If
            End Set
        End Property

        Public Property CorporateTags() As String
            Get
                Return _corporateTags
            End Get
            Set(ByVal value As String)
                If OnSetDirty("CorporateTags", _corporateTags, value) Then
                    _corporateTags = value
                End If
            End Set
        End Property

        Public Property UserTags() As String
            Get
                Return _userTags
            End Get
            Set(ByVal value As String)
                If OnSetDirty("UserTags", _userTags, value) Then
                    _userTags = value
                End If
            End Set
        End Property

        Public Property ParentID() As Guid
            Get
                Return _parentID
            End Get
            Set(ByVal value As Guid)
                ' Guid links such as ParentID, AccountID, AccountContactID, ItemSerialNumberID and
                ' TransactionID end ResetAsNewDocument not dirty while they hold Guid.Empty, and
                ' dirty once they point somewhere.
                If OnSetDirty("ParentID", _parentID, value) Then
                    _parentID = value
                End If
            End Set
        End Property

        Public Property ParentDocumentNumber() As String
            Get
                Return _parentDocumentNumber
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ParentDocumentNumber", _parentDocumentNumber, value) Then
                    _parentDocumentNumber = value
                End If
            End Set
        End Property

        Public Property ParentSubject() As String
            Get
                Return _parentSubject
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ParentSubject", _parentSubject, value) Then
                    _parentSubject = value
                End If
            End Set
        End Property

        Public Property AccountID() As Guid
            Get
                Return _accountID
            End Get
            Set(ByVal value As Guid)
                ' AccountID, AccountCode and AccountName are separate tracked properties. Setting
                ' one does not update the others, so a caller filling in an account sets each of
                ' them.
                If OnSetDirty("AccountID", _accountID, value) Then
                    _accountID = value
                End If
            End Set
        End Property

        Public Property AccountCode() As String
            Get
                Return _accountCode
            End Get
            Set(ByVal value As String)
                If OnSetDirty("AccountCode", _accountCode, value) Then
                    _accountCode = value
                End If
            End Set
        End Property

        Public Property AccountName() As String
            Get
                Return _accountName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("AccountName", _accountName, value) Then
                    _accountName = value
                End If
            End Set
        End Property

        Public Property AccountEmail() As String
            Get
                Return _accountEmail
            End Get
            Set(ByVal value As String)
                If OnSetDirty("AccountEmail", _accountEmail, value) Then
                    _accountEmail = value
                End If
            End Set
        End Property

        Public Property AccountContactID() As Guid
            Get
                Return _accountContactID
            End Get
            Set(ByVal value As Guid)
                If OnSetDirty("AccountContactID", _accountContactID, value) Then
                    _accountContactID = value
                End If
            End Set
        End Property

        Public Property AccountContactFullName() As String
            Get
                Return _accountContactFullName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("AccountContactFullName", _accountContactFullName, value) Then
                    _accountContactFullName = value
                End If
            End Set
        End Property

        Public Property AccountContactEmail() As String
            Get
                Return _accountContactEmail
            End Get
            Set(ByVal value As String)
                If OnSetDirty("AccountContactEmail", _accountContactEmail, value) Then
                    _accountContactEmail = value
                End If
            End Set
        End Property

        Public Property OpportunityID() As Integer
            Get
                Return _opportunityID
            End Get
            Set(ByVal value As Integer)
                ' OpportunityID is an Integer, like ContactPersonData.AccountOpportunityID, so a
                ' mapped contact's opportunity number can be assigned here without conversion.
                If OnSetDirty("OpportunityID", _opportunityID, value) Then
                    _opportunityID = value
                End If
            End Set
        End Property

        Public Property OpportunityCode() As String
            Get
                Return _opportunityCode
            End Get
            Set(ByVal value As String)
                If OnSetDirty("OpportunityCode", _opportunityCode, value) Then
                    _opportunityCode = value
                End If
            End Set
        End Property

        Public Property OpportunityDescription() As String
            Get
                Return _opportunityDescription
            End Get
            Set(ByVal value As String)
                If OnSetDirty("OpportunityDescription", _opportunityDescription, value) Then
                    _opportunityDescription = value
                End If
            End Set
        End Property

        Public Property ResourceID() As Integer
            Get
                Return _resourceID
            End Get
            Set(ByVal value As Integer)
                ' An unset ResourceID is 0, which ResetAsNewDocument still marks dirty, unlike the
                ' empty strings of ResourceFullName and ResourceEmail.
                If OnSetDirty("ResourceID", _resourceID, value) Then
                    _resourceID = value
                End If
            End Set
        End Property

        Public Property ResourceFullName() As String
            Get
                Return _resourceFullName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ResourceFullName", _resourceFullName, value) Then
                    _resourceFullName = value
                End If
            End Set
        End Property

        Public Property ResourceEmail() As String
            Get
                Return _resourceEmail
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ResourceEmail", _resourceEmail, value) Then
                    _resourceEmail = value
                End If
            End Set
        End Property

        Public Property ProjectNumber() As String
            Get
                Return _projectNumber
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ProjectNumber", _projectNumber, value) Then
                    _projectNumber = value
                End If
            End Set
        End Property

        Public Property ProjectDescription() As String
            Get
                Return _projectDescription
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ProjectDescription", _projectDescription, value) Then
                    _projectDescription = value
                End If
            End Set
        End Property

        Public Property ProjectDivision() As String
            Get
                Return _projectDivision
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ProjectDivision", _projectDivision, value) Then
                    ' ProjectDivision and Division are distinct properties with distinct dirty
                    ' flags, and neither setter touches the other.
                    _projectDivision = value
                End If
            End Set
        End Property

        Public Property Division() As String
            Get
                Return _division
            End Get
            Set(ByVal value As String)
                If OnSetDirty("Division", _division, value) Then
                    _division = value
                End If
            End Set
        End Property

        Public Property DivisionName() As String
            Get
                Return _divisionName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("DivisionName", _divisionName, value) Then
                    _divisionName = value
                End If
            End Set
        End Property

        Public Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ItemCode", _itemCode, value) Then
                    _itemCode = value
                End If
            End Set
        End Property

        Public Property ItemName() As String
            Get
                Return _itemName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ItemName", _itemName, value) Then
                    _itemName = value
                End If
            End Set
        End Property

        Public Property ItemSerialNumberID() As Guid
            Get
                Return _itemSerialNumberID
            End Get
            Set(ByVal value As Guid)
                If OnSetDirty("ItemSerialNumberID", _itemSerialNumberID, value) Then
                    _itemSerialNumberID = value
                End If
            End Set
        End Property

        Public Property ItemSerialNumberCode() As String
            Get
                Return _itemSerialNumberCode
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ItemSerialNumberCode", _itemSerialNumberCode, value) Then
                    _itemSerialNumberCode = value
                End If
            End Set
        End Property

        Public Property ItemSerialNumberName() As String
            Get
                Return _itemSerialNumberName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ItemSerialNumberName", _itemSerialNumberName, value) Then
                    _itemSerialNumberName = value
                End If
            End Set
        End Property

        Public Property AssortmentID() As Integer
            Get
                Return _assortmentID
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("AssortmentID", _assortmentID, value) Then
                    _assortmentID = value
                End If
            End Set
        End Property

        Public Property AssortmentCode() As String
            Get
                Return _assortmentCode
            End Get
            Set(ByVal value As String)
                If OnSetDirty("AssortmentCode", _assortmentCode, value) Then
                    _assortmentCode = value
                End If
            End Set
        End Property

        Public Property AssortmentDescription() As String
            Get
                Return _assortmentDescription
            End Get
            Set(ByVal value As String)
                If OnSetDirty("AssortmentDescription", _assortmentDescription, value) Then
                    _assortmentDescription = value
                End If
            End Set
        End Property

        Public Property TransactionID() As Guid
            Get
                Return _transactionID
            End Get
            Set(ByVal value As Guid)
                If OnSetDirty("TransactionID", _transactionID, value) Then
                    _transactionID = value
                End If
            End Set
        End Property

        Public Property TransactionDescription() As String
            Get
                Return _transactionDescription
            End Get
            Set(ByVal value As String)
                If OnSetDirty("TransactionDescription", _transactionDescription, value) Then
                    _transactionDescription = value
                End If
            End Set
        End Property

        Public Property Owner() As Integer
            Get
                Return _owner
            End Get
            Set(ByVal value As Integer)
                ' Owner and the OwnerType values are tracked one by one; setting Owner leaves
                ' OwnerFullname and the OwnerType values as they were.
                If OnSetDirty("Owner", _owner, value) Then
                    _owner = value
                End If
            End Set
        End Property

        Public Property OwnerFullname() As String
            Get
                Return _ownerFullname
            End Get
            Set(ByVal value As String)
                ' The name passed here is spelled OwnerFullname, with a lower-case n, matching
                ' this property. ResetAsNewDocument finds properties with a case-sensitive lookup,
                ' so a metadata name differing only in case would be skipped.
                If OnSetDirty("OwnerFullname", _ownerFullname, value) Then
                    _ownerFullname = value
                End If
            End Set
        End Property

        Public Property OwnerType() As Integer
            Get
                Return _ownerType
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("OwnerType", _ownerType, value) Then
                    _ownerType = value
                End If
            End Set
        End Property

        Public Property OwnerTypeValue() As String
            Get
                Return _ownerTypeValue
            End Get
            Set(ByVal value As String)
                If OnSetDirty("OwnerTypeValue", _ownerTypeValue, value) Then
                    _ownerTypeValue = value
                End If
            End Set
        End Property

        Public Property OwnerTypeRoleLevel() As Integer
            Get
                Return _ownerTypeRoleLevel
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("OwnerTypeRoleLevel", _ownerTypeRoleLevel, value) Then
                    _ownerTypeRoleLevel = value
                End If
            End Set
        End Property

        Public Property OwnerTypeRoleRefPoint() As String
            Get
                Return _ownerTypeRoleRefPoint
            End Get
            Set(ByVal value As String)
                If OnSetDirty("OwnerTypeRoleRefPoint", _ownerTypeRoleRefPoint, value) Then
                    _ownerTypeRoleRefPoint = value
                End If
            End Set
        End Property

        Public Property ViewRightsOwner() As Integer
            Get
                Return _viewRightsOwner
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("ViewRightsOwner", _viewRightsOwner, value) Then
                    _viewRightsOwner = value
                End If
            End Set
        End Property

        Public Property ViewRightsOwnerFullName() As String
            Get
                Return _viewRightsOwnerFullName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ViewRightsOwnerFullName", _viewRightsOwnerFullName, value) Then
                    _viewRightsOwnerFullName = value
                End If
            End Set
        End Property

        Public Property ViewRightsType() As Integer
            Get
                Return _viewRightsType
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("ViewRightsType", _viewRightsType, value) Then
                    _viewRightsType = value
                End If
            End Set
        End Property

        Public Property ViewRightsTypeValue() As String
            Get
                Return _viewRightsTypeValue
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ViewRightsTypeValue", _viewRightsTypeValue, value) Then
                    _viewRightsTypeValue = value
                End If
            End Set
        End Property

        Public Property ViewRightTypeRoleLevel() As Integer
            Get
                Return _viewRightTypeRoleLevel
            End Get
            Set(ByVal value As Integer)
                ' This property and ViewRightTypeRoleRefPoint are spelled ViewRightType, without
                ' the s used by ViewRightsType; the string passed to OnSetDirty follows each
                ' property's own spelling.
                If OnSetDirty("ViewRightTypeRoleLevel", _viewRightTypeRoleLevel, value) Then
                    _viewRightTypeRoleLevel = value
                End If
            End Set
        End Property

        Public Property ViewRightTypeRoleRefPoint() As String
            Get
                Return _viewRightTypeRoleRefPoint
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ViewRightTypeRoleRefPoint", _viewRightTypeRoleRefPoint, value) Then
                    _viewRightTypeRoleRefPoint = value
                End If
            End Set
        End Property

        Public Property IsMailDocument() As Boolean
            Get
                Return _isMailDocument
            End Get
            Set(ByVal value As Boolean)
                ' IsMailDocument does not set or clear any Mail property, so the mail values below
                ' are tracked independently of it.
                If OnSetDirty("IsMailDocument", _isMailDocument, value) Then
                    _isMailDocument = value
                End If
            End Set
        End Property

        Public Property MailFrom() As String
            Get
                Return _mailFrom
            End Get
            Set(ByVal value As String)
                If OnSetDirty("MailFrom", _mailFrom, value) Then
                    _mailFrom = value
                End If
            End Set
        End Property

        Public Property MailTo() As String
            Get
                Return _mailTo
            End Get
            Set(ByVal value As String)
                If OnSetDirty("MailTo", _mailTo, value) Then
                    _mailTo = value
                End If
            End Set
        End Property

        Public Property MailCC() As String
            Get
                Return _mailCC
            End Get
            Set(ByVal value As String)
                If OnSetDirty("MailCC", _mailCC, value) Then
                    _mailCC = value
                End If
            End Set
        End Property

        Public Property MailSubject() As String
            Get
                Return _mailSubject
            End Get
            Set(ByVal value As String)
                If OnSetDirty("MailSubject", _mailSubject, value) Then
                    _mailSubject = value
                End If
            End Set
        End Property

        Public Property MailOnBehalf() As String
            Get
                Return _mailOnBehalf
            End Get
            Set(ByVal value As String)
                If OnSetDirty("MailOnBehalf", _mailOnBehalf, value) Then
                    _mailOnBehalf = value
                End If
            End Set
        End Property

        Public Property MailSentOn() As Date
            Get
                Return _mailSentOn
            End Get
            Set(ByVal value As Date)
                ' MailSentOn is Date.MinValue when no mail date was set, and ResetAsNewDocument
                ' counts that value as held.
                If OnSetDirty("MailSentOn", _mailSentOn, value) Then
                    _mailSentOn = value
                End If
            End Set
        End Property

        Public Property MailConversationIndex() As String
            Get
                Return _mailConversationIndex
            End Get
            Set(ByVal value As String)
                If OnSetDirty("MailConversationIndex", _mailConversationIndex, value) Then
                    _mailConversationIndex = value
                End If
            End Set
        End Property

#End Region

#Region "Client Properties"

        ''' <summary>The server the document is kept on.</summary>
        Public Property ServerURL() As String
            Get
                ' ServerURL has no dirty tracking; it is read and written as a plain field.
                Return _serverURL
            End Get
            Set(ByVal value As String)
                _serverURL = value
            End Set
        End Property

        Public Property IsSavedToSynergy() As Boolean
            Get
                Return _isSavedToSynergy
            End Get
            Set(ByVal value As Boolean)
                ' ResetAsNewDocument clears this flag by writing the field straight, so no setter
                ' logic runs.
                _isSavedToSynergy = value
            End Set
        End Property

        Public Property EnableDocumentTypeAutoRetrieval() As Boolean
            Get
                Return _enableDocumentTypeAutoRetrieval
            End Get
            Set(ByVal value As Boolean)
                ' The field is set before the load, although GetDocumentTypeDefinition does not
                ' read it. Turning the flag on reloads only when no definition is held, and
                ' turning it off leaves the current definition in place. Since the Type setter
                ' loads only while the flag is already on, a Type filled in before the flag gets
                ' its definition here instead.
                _enableDocumentTypeAutoRetrieval = value
                ' A stored setting comes back without its (unstored) definition: turning this on loads it.
                If value AndAlso _typeDefinition Is Nothing Then GetDocumentTypeDefinition()
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer skips this member, so a document written and read back as XML returns with
        ''' TypeDefinition at Nothing until it is loaded again.
        ''' </summary>
        <XmlIgnore()> _
        Public Property TypeDefinition() As DocumentTypeData
            Get
                Return _typeDefinition
            End Get
            Set(ByVal value As DocumentTypeData)
                _typeDefinition = value
            End Set
        End Property

        Public Property DocumentBody() As FileDetail
            Get
                Return _documentBody
            End Get
            Set(ByVal value As FileDetail)
                ' DocumentBody may be Nothing; nothing in this class creates or checks it.
                _documentBody = value
            End Set
        End Property

        Public Property DocumentBodyImages() As List(Of FileDetail)
            Get
                Return _documentBodyImages
            End Get
            Set(ByVal value As List(Of FileDetail))
                ' The setter keeps whatever list it is given, Nothing included, so code reading
                ' DocumentBodyImages cannot rely on the empty list the field starts with.
                _documentBodyImages = value
            End Set
        End Property

        Public Property Attachments() As List(Of FileDetail)
            Get
                Return _attachments
            End Get
            Set(ByVal value As List(Of FileDetail))
                ' Like DocumentBodyImages, Attachments keeps the given list object as it is,
                ' Nothing included.
                _attachments = value
            End Set
        End Property

        ''' <summary>The accounts that an e-mail's addresses map to.</summary>
        Public Property AccountMappingDataList() As List(Of ContactPersonData)
            Get
                Return _accountMappingDataList
            End Get
            Set(ByVal value As List(Of ContactPersonData))
                ' Holds ContactPersonData entries, each carrying its own account and opportunity.
                ' This class only stores the list and never copies an entry into the Account or
                ' Opportunity properties.
                _accountMappingDataList = value
            End Set
        End Property

        ''' <summary>
        ''' Whether the next save checks the document in or out; the service reads it as
        ''' AllowToCheckIn and AllowToCheckOut.
        ''' </summary>
        Public Property CheckInOutMode() As Common.CheckInOutMode
            Get
                Return _checkInOutMode
            End Get
            Set(ByVal value As Common.CheckInOutMode)
                ' The mode is stored first, and then both flags are set from it through their
                ' public setters, so each flag goes through OnSetDirty.
                _checkInOutMode = value
                ' At most one of the two comparisons is True: CheckIn gives AllowToCheckIn True
                ' and AllowToCheckOut False, CheckOut gives the reverse, and any other mode sets
                ' both False. Setting either flag directly afterwards does not change
                ' _checkInOutMode, so the mode and the flags can then disagree.
                AllowToCheckIn = (value = Common.CheckInOutMode.CheckIn)
                AllowToCheckOut = (value = Common.CheckInOutMode.CheckOut)
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>Loads TypeDefinition for Type; no type gives no definition.</summary>
        Public Sub GetDocumentTypeDefinition()
            ' A type number of 0 or below means no type, so no lookup is made.
            If _type > 0 Then
                ' A new data layer object is created for each call, and whatever its Retrieve
                ' returns replaces the current definition, even when the same type was already
                ' loaded.
                _typeDefinition = New DocumentTypeDataLayer().Retrieve(_type)
            Else
                ' Clearing here keeps an old definition from outliving its type when Type drops to
                ' 0.
                _typeDefinition = Nothing
            End If
        End Sub

        ''' <summary>Unlinks the document from its type.</summary>
        Public Sub ClearDocumentType()
            ' Goes through the Type setter, so the change passes OnSetDirty. With auto-retrieval
            ' on, it also runs GetDocumentTypeDefinition, which gives Nothing for 0.
            Type = 0
            TypeDescription = String.Empty
            ' Cleared directly as well, so TypeDefinition ends at Nothing whether or not
            ' auto-retrieval is on and whether or not OnSetDirty accepted the new Type.
            _typeDefinition = Nothing
        End Sub

        ''' <summary>
        ''' Makes this a document the server has not seen: no ID, number, version or check-out, and
        ''' every property that holds a value is sent again.
        ''' </summary>
        Public Sub ResetAsNewDocument()
            ' These values go through the public setters first, but the loop below then overwrites
            ' every listed dirty flag, so what the setters marked does not last.
            ID = Guid.Empty
            DocumentNumber = 0
            Version = String.Empty
            ActiveVersion = String.Empty
            CheckedOut = Date.MinValue
            CheckedOutBy = 0
            CheckedOutByName = String.Empty
            _isSavedToSynergy = False
            ' Recomputes IsDirty for each entry in MetadataProperties from the current value
            ' alone, ignoring what its flag was before.
            For Each metadata As PropertyMetadata In MetadataProperties
                ' GetType returns the runtime type, so properties added by a derived class are
                ' found too. An entry whose name matches no public property keeps its old flag,
                ' and the match is case-sensitive.
                Dim member As Reflection.PropertyInfo = Me.GetType().GetProperty(metadata.Name)
                If member IsNot Nothing Then
                    ' Reads through the getter, so the value checked is the one current now; for
                    ' ID that is Guid.Empty if its setter above accepted it.
                    Dim value As Object = member.GetValue(Me, Nothing)
                    ' Dirty means any value other than Nothing, an empty string or Guid.Empty. For
                    ' example, ID at Guid.Empty and Version at "" end not dirty, while
                    ' DocumentNumber at 0, CheckedOut at Date.MinValue and any False Boolean end
                    ' dirty. A boxed value type is never Nothing, and it equals Guid.Empty only if
                    ' it is a Guid.
                    metadata.IsDirty = value IsNot Nothing AndAlso Not (TypeOf value Is String AndAlso CStr(value) = "") AndAlso Not value.Equals(Guid.Empty)
                End If
            Next
        End Sub

        ''' <summary>Takes the check-out state that the server returned for a copy of this document.</summary>
        Public Sub CopyCheckOutInfo(ByVal checkOutData As DocumentData)
            ' checkOutData must not be Nothing, or the first read throws NullReferenceException.
            ' Only the three check-out values are taken, each through its setter so that the
            ' changes are tracked; all other values of this document stay as they are.
            CheckedOut = checkOutData.CheckedOut
            CheckedOutBy = checkOutData.CheckedOutBy
            CheckedOutByName = checkOutData.CheckedOutByName
        End Sub

#End Region

#Region "OfficeDataBase"

        Protected Overrides ReadOnly Property EntityName() As Object
            Get
                ' A fixed string, returned as Object to match the base declaration, so every
                ' DocumentData gives the same entity name whatever its Type.
                Return "DocumentManagement"
            End Get
        End Property

#End Region

    End Class

End Namespace
