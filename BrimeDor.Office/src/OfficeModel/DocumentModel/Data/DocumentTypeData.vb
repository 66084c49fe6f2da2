' Defines data carriers for document management. FileDetail describes one stored file, and its XML
' serialization attributes decide which of its members travel in an XML exchange. DocumentTypeData
' keeps the settings of one document type. Each of its writable properties passes its own name,
' the old value and the new value to the inherited OnSetDirty, and stores the new value only when
' that call returns True. DocumentDataCollection is a typed list of DocumentData whose members all
' forward to CollectionBase's inner List, so the base validation runs on every add, insert,
' replace and remove. The three types do not call one another here.
#Region "Using directives"
Imports System.Data.SqlTypes
Imports System.Xml.Serialization
Imports System.ComponentModel

#End Region

Namespace OfficeModel.DocumentModel.Data
    ''' <summary>
    ''' One stored file's details for XML exchange under the root element filedetail. Only
    ''' messageid, filename, fileextension, FileSize and MailMergeAcctResID are written; everything
    ''' else stays in memory.
    ''' </summary>
    <Serializable()> _
    <XmlRoot(ElementName:="filedetail")> _
    Public Class FileDetail
        ''' <summary>
        ''' Backing field for MessageID. The class also carries Serializable, so runtime
        ''' serialization copies private fields such as this one, _documentID, _filePath and _data,
        ''' whatever their XML attributes say. Only XmlSerializer honours XmlIgnore, which means the
        ''' two mechanisms carry different sets of data for the same instance.
        ''' </summary>
        Private _messageID As Guid
        ''' <summary>
        ''' Written as the messageid element; unlike DocumentID and ID, this identifier survives the
        ''' XML round trip.
        ''' </summary>
        <XmlElement(ElementName:="messageid")> _
        Public Property MessageID() As Guid
            Get
                Return _messageID
            End Get
            Set(ByVal value As Guid)
                _messageID = value
            End Set
        End Property
        ''' <summary>
        ''' Set independently of _id and _messageID. Nothing in this class derives one Guid from
        ''' another, so a caller that needs them linked must assign each one itself.
        ''' </summary>
        Private _documentID As Guid
        ''' <summary>
        ''' Kept out of the XML, like ID, FilePath and Data. After a round trip through the
        ''' serializer these hold their default values and must be set again by the caller.
        ''' </summary>
        <XmlIgnore()> _
        Public Property DocumentID() As Guid
            Get
                Return _documentID
            End Get
            Set(ByVal value As Guid)
                _documentID = value
            End Set
        End Property
        ''' <summary>
        ''' A Guid here, whereas DocumentTypeData.ID further down is an Integer. The two ID
        ''' properties share a name but not a type, so code that moves values between them must
        ''' convert explicitly.
        ''' </summary>
        Private _id As Guid
        <XmlIgnore()> _
        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                _id = value
            End Set
        End Property
        ''' <summary>
        ''' Folder part only. FileFullPathAndFilename joins it with Filename on each read. No check
        ''' is made here that the folder exists or that the text is a valid path.
        ''' </summary>
        Private _filePath As String
        <XmlIgnore()> _
        Public Property FilePath() As String
            Get
                Return _filePath
            End Get
            Set(ByVal value As String)
                _filePath = value
            End Set
        End Property
        ''' <summary>
        ''' FileExtension is kept apart, and FileFullPathAndFilename never appends it. With FilePath
        ''' "C:\Docs", Filename "report" and FileExtension ".pdf", the full path is
        ''' "C:\Docs\report". Any extension the path needs must therefore already be part of
        ''' Filename.
        ''' </summary>
        Private _fileName As String
        ''' <summary>
        ''' XmlSerializer leaves out the filename element when the value is Nothing, and reading XML
        ''' without that element leaves the property Nothing. An empty string is written as an empty
        ''' element and read back as an empty string, so the two cases stay distinct after a round
        ''' trip.
        ''' </summary>
        <XmlElement(ElementName:="filename")> _
        Public Property Filename() As String
            Get
                Return _fileName
            End Get
            Set(ByVal value As String)
                _fileName = value
            End Set
        End Property
        Private _fileExtension As String
        ''' <summary>
        ''' Written and stored exactly as given. No leading dot is added or removed, the case is not
        ''' changed, and nothing compares it with the end of Filename.
        ''' </summary>
        <XmlElement(ElementName:="fileextension")> _
        Public Property FileExtension() As String
            Get
                Return _fileExtension
            End Get
            Set(ByVal value As String)
                _fileExtension = value
            End Set
        End Property
        ''' <summary>
        ''' Nothing until assigned. The getter hands back this same array and the setter keeps the
        ''' caller's array, so editing its bytes afterwards changes what this instance holds, and
        ''' two FileDetail objects given the same array share its content.
        ''' </summary>
        Private _data As Byte()
        ''' <summary>
        ''' The file content is not part of the XML. FileSize is a separate property and is not
        ''' derived from the length of this array.
        ''' </summary>
        <XmlIgnore()> _
        Public Property Data() As Byte()
            Get
                Return _data
            End Get
            Set(ByVal value() As Byte)
                _data = value
            End Set
        End Property
        Private _filePathAndFilename As String
        ''' <summary>
        ''' Built on every read from FilePath and Filename. It stores nothing and, being read-only
        ''' and ignored, never appears in the XML.
        ''' </summary>
        <XmlIgnore()> _
        Public ReadOnly Property FileFullPathAndFilename() As String
            Get
                ' Both the folder and the name must be non-empty, or the result is Nothing rather
                ' than a partial path. Callers must check for Nothing before using it.
                If Not String.IsNullOrEmpty(FilePath) AndAlso Not String.IsNullOrEmpty(_fileName) Then
                    ' Works on a local copy, so appending the separator leaves FilePath itself
                    ' unchanged and each read rebuilds the same result. The emptiness checks do
                    ' not trim. A Filename of two spaces passes them, and with folder "C:\Docs"
                    ' the joined text "C:\Docs\  " is trimmed to "C:\Docs\", a folder path with no
                    ' file name.
                    Dim path = _filePath
                    ' A separator is added only when the folder lacks one. "C:\Docs" and
                    ' "C:\Docs\" with name "a.txt" both give "C:\Docs\a.txt".
                    If Not path.EndsWith("\") Then path += "\"
                    ' Trim removes only leading and trailing spaces of the joined string; spaces
                    ' inside it stay as they are.
                    Return Trim(path & _fileName)
                Else
                    ' Reached when either part is Nothing or empty. With FilePath "C:\Docs" and
                    ' Filename "", or with FilePath Nothing and Filename "a.txt", the property
                    ' returns Nothing instead of a partial path.
                    Return Nothing
                End If
            End Get
        End Property
        ''' <summary>
        ''' Starts at 0. As an Integer without XmlIgnore, it is written on every serialization,
        ''' including when it is 0. XML text in this element that is not a valid Integer makes
        ''' deserialization fail instead of leaving the default.
        ''' </summary>
        Private _fileSize As Integer
        ''' <summary>
        ''' With no XmlElement attribute, this is written under the element name FileSize, not a
        ''' lower-case name like its neighbours. Renaming the property changes the XML. As an
        ''' Integer it cannot describe content beyond Integer.MaxValue bytes.
        ''' </summary>
        Public Property FileSize() As Integer
            Get
                Return _fileSize
            End Get
            Set(ByVal value As Integer)
                _fileSize = value
            End Set
        End Property
        ''' <summary>
        ''' Holds any object the caller assigns, including Nothing. An Integer or other value type
        ''' is boxed when stored, and no type check is made here, so the problem only shows when the
        ''' value is serialized or cast by a reader.
        ''' </summary>
        Private _mailMergeAcctResID As Object
        ''' <summary>
        ''' Also written under its property name. Because it is typed Object, the serializer marks
        ''' the element with an xsi:type. A value of a type the serializer does not know fails at
        ''' serialization.
        ''' </summary>
        Public Property MailMergeAcctResID() As Object
            Get
                Return _mailMergeAcctResID
            End Get
            Set(ByVal value As Object)
                ' Keeps the reference as given. A mutable object assigned here can still change
                ' through the caller's own references after the assignment.
                _mailMergeAcctResID = value
            End Set
        End Property
    End Class
    <Serializable()> _
    Partial Public Class DocumentTypeData
        Inherits OfficeDataBase(Of DocumentTypeData)

#Region "Private Variables"
        ''' <summary>
        ''' Settings of one document type. The fields hold raw values only, and every public setter
        ''' except the read-only ones routes changes through OnSetDirty.
        ''' </summary>
        Private _id As Integer
        ''' <summary>
        ''' No field in this class has an initializer. Before any setter runs, each Boolean is
        ''' False, each Integer 0, each String Nothing and each DateTime DateTime.MinValue.
        ''' </summary>
        Private _active As Boolean
        Private _typeDescription As String
        ''' <summary>
        ''' A String, not a Boolean flag. Its contents are stored as given and not parsed or checked
        ''' here.
        ''' </summary>
        Private _manualEntry As String
        ''' <summary>
        ''' Policy and PolicyDescription are separate fields. Assigning a new Policy leaves
        ''' PolicyDescription as it was, so a caller that shows the description must set both. The
        ''' same holds for Layout with LayoutSubject and for Manager with ManagerFullName.
        ''' </summary>
        Private _policy As Guid
        Private _policyDescription As String
        Private _layout As Guid
        Private _layoutSubject As String
        Private _manager As Integer
        Private _managerFullName As String
        Private _allowAttachment As Boolean
        ''' <summary>
        ''' Integer with no range check here. It is not compared with DefaultSecurityLevel or
        ''' DefaultSecurityLevelTo, so any relation between them is left to the caller.
        ''' </summary>
        Private _creatorSecurityLevel As Integer
        Private _isSystemGenerated As Boolean
        ''' <summary>
        ''' Stored apart from _creator, and neither is derived from the other. The same is true of
        ''' _modifier and _modifierFullName, so changing an identifier leaves the stored name
        ''' unchanged.
        ''' </summary>
        Private _creatorFullname As String
        ''' <summary>
        ''' Three fixed slots rather than a list. Supporting a fourth role would take another field,
        ''' another property and another OnSetDirty name string that matches that property.
        ''' </summary>
        Private _creatorRole1 As Integer
        Private _creatorRole2 As Integer
        Private _creatorRole3 As Integer
        ''' <summary>
        ''' Each role level has its own description field. They are set one property at a time, so
        ''' between the two assignments a level and its description can disagree, and nothing here
        ''' checks that they match afterwards either.
        ''' </summary>
        Private _creatorRoleLevel1 As Integer
        Private _creatorRoleLevel1Description As String
        Private _creatorRoleLevel2 As Integer
        Private _creatorRoleLevel2Description As String
        Private _creatorRoleLevel3 As Integer
        Private _creatorRoleLevel3Description As String
        ''' <summary>
        ''' The Use settings that follow sit beside their own default, label, selection, status or
        ''' description values, and those differ in type. AssortmentDefault and OpportunityDefault
        ''' are Integer, while ItemDefault and ProjectDefault are String. UseOwner, further on, is
        ''' Boolean even though it shares the prefix.
        ''' </summary>
        Private _useCompany As Integer
        Private _useAccount As Integer
        Private _accountLabel As String
        Private _accountSelection As String
        Private _accountType As String
        Private _useAssortment As Integer
        Private _assortmentDefault As Integer
        Private _useTransaction As Integer
        Private _useItem As Integer
        Private _itemDefault As String
        Private _itemDescription As String
        Private _itemStatus As String
        Private _useSerialNumber As Integer
        Private _itemSelection As String
        Private _itemLabel As String
        Private _useOpportunity As Integer
        Private _opportunityDefault As Integer
        Private _opportunityDescription As String
        Private _opportunitySelection As String
        Private _useProject As Integer
        Private _projectDefault As String
        Private _projectDescription As String
        Private _projectSelection As String
        Private _useResource As Integer
        Private _resourceLabel As String
        Private _resourceStatus As String
        Private _resourceType As String
        Private _resourceSelection As String
        ''' <summary>
        ''' These switches are plain Booleans. Each is stored on its own, and none of their setters
        ''' reads or changes another setting, so combinations such as approval without publishing
        ''' are accepted as given.
        ''' </summary>
        Private _allowPublish As Boolean
        Private _allowRating As Boolean
        Private _usedInStatisticReports As Boolean
        Private _allowApproval As Boolean
        Private _allowScripting As Boolean
        ''' <summary>
        ''' Edit and view rights use parallel field sets: type, role level, role reference point,
        ''' owner and type value. The names mix "Rights" and "Right", as in EditRightsType against
        ''' EditRightTypeRoleLevel. Each OnSetDirty string copies its property's spelling exactly,
        ''' so a rename must change both together.
        ''' </summary>
        Private _editRights As String
        Private _editRightsType As Integer
        Private _editRightTypeRoleLevel As Integer
        Private _editRightTypeRoleReferencePoint As String
        Private _editRightsOwner As Integer
        Private _editRightsTypeValue As String
        Private _viewRightsType As Integer
        Private _viewRightTypeRoleLevel As Integer
        Private _viewRightTypeRoleReferencePoint As String
        Private _viewRightsOwner As Integer
        Private _viewRightsTypeValue As String
        ''' <summary>
        ''' Stored as raw Integers. Neither is compared with the other nor bounded when set.
        ''' </summary>
        Private _defaultSecurityLevel As Integer
        Private _defaultSecurityLevelTo As Integer
        Private _allowEditSecurityLevel As Boolean
        Private _showEditRightsInformation As Boolean
        Private _useOwner As Boolean
        Private _allowCheckoutDays As Integer
        Private _archiveDays As Integer
        Private _archiveMethods As String
        Private _deleteRights As String
        ''' <summary>
        ''' Separate from _isSystemGenerated. The two Booleans are set through different properties,
        ''' and nothing here keeps them in agreement.
        ''' </summary>
        Private _systemType As Boolean
        Private _allowReplies As Boolean
        Private _daysBeforeDeletion As Integer
        Private _useLanguageID As Integer
        Private _enableTagging As Boolean
        Private _fullText As Integer
        ''' <summary>
        ''' Version settings: two Strings and one Integer, stored as given with no parsing or
        ''' validation here.
        ''' </summary>
        Private _versionType As String
        Private _actionOldMajorVersion As String
        Private _numberMajorVersionAllow As Integer
        Private _creator As Integer
        Private _createdDate As DateTime
        Private _modifier As Integer
        Private _modifiedDate As DateTime
        Private _modifierFullName As String
#End Region

#Region "Public Properties"
        Public Property [ID]() As Integer
            Get
                Return _id
            End Get
            Set(ByVal value As Integer)
                ' The field changes only when OnSetDirty returns True. The call comes before the
                ' assignment, so it still sees the old value next to the new one. The string is
                ' the property's own name; keep the two equal when renaming. Every setter below
                ' follows the same pattern.
                If OnSetDirty("ID", _id, value) Then
                    _id = value
                End If
            End Set
        End Property
        Public Property Active() As Boolean
            Get
                Return _active
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("Active", _active, value) Then
                    _active = value
                End If
            End Set
        End Property
        Public Property TypeDescription() As String
            Get
                Return _typeDescription
            End Get
            Set(ByVal value As String)
                ' Any String is passed on, including Nothing and the empty string. Whether those
                ' count as a change is decided by OnSetDirty, not here.
                If OnSetDirty("TypeDescription", _typeDescription, value) Then
                    _typeDescription = value
                End If
            End Set
        End Property

        Public Property ManualEntry() As String
            Get
                Return _manualEntry
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ManualEntry", _manualEntry, value) Then
                    _manualEntry = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' unique identifier of the security of a message
        ''' </summary>
        Public Property Policy() As Guid
            Get
                Return _policy
            End Get
            Set(ByVal value As Guid)
                If OnSetDirty("Policy", _policy, value) Then
                    _policy = value
                End If
            End Set
        End Property

        Public Property PolicyDescription() As String
            Get
                Return _policyDescription
            End Get
            Set(ByVal value As String)
                If OnSetDirty("PolicyDescription", _policyDescription, value) Then
                    _policyDescription = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' unique identifier of the layout of a message
        ''' </summary>
        Public Property Layout() As Guid
            Get
                Return _layout
            End Get
            Set(ByVal value As Guid)
                If OnSetDirty("Layout", _layout, value) Then
                    _layout = value
                End If
            End Set
        End Property

        Public Property LayoutSubject() As String
            Get
                Return _layoutSubject
            End Get
            Set(ByVal value As String)
                If OnSetDirty("LayoutSubject", _layoutSubject, value) Then
                    _layoutSubject = value
                End If
            End Set
        End Property
        Public Property Manager() As Integer
            Get
                Return _manager
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("Manager", _manager, value) Then
                    _manager = value
                End If
            End Set
        End Property

        Public Property ManagerFullName() As String
            Get
                Return _managerFullName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ManagerFullName", _managerFullName, value) Then
                    _managerFullName = value
                End If
            End Set
        End Property

        Public Property AllowAttachment() As Boolean
            Get
                Return _allowAttachment
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("AllowAttachment", _allowAttachment, value) Then
                    _allowAttachment = value
                End If
            End Set
        End Property
        Public Property CreatorSecurityLevel() As Integer
            Get
                Return _creatorSecurityLevel
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("CreatorSecurityLevel", _creatorSecurityLevel, value) Then
                    _creatorSecurityLevel = value
                End If
            End Set
        End Property
        Public Property IsSystemGenerated() As Boolean
            Get
                Return _isSystemGenerated
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("IsSystemGenerated", _isSystemGenerated, value) Then
                    _isSystemGenerated = value
                End If
            End Set
        End Property

        Public Property CreatorFullname() As String
            Get
                Return _creatorFullname
            End Get
            Set(ByVal value As String)
                If OnSetDirty("CreatorFullname", _creatorFullname, value) Then
                    _creatorFullname = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The three role properties are independent. Any of them may be set first or left at 0,
        ''' and none depends on the level properties that follow.
        ''' </summary>
        Public Property CreatorRole1() As Integer
            Get
                Return _creatorRole1
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("CreatorRole1", _creatorRole1, value) Then
                    _creatorRole1 = value
                End If
            End Set
        End Property


        Public Property CreatorRole2() As Integer
            Get
                Return _creatorRole2
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("CreatorRole2", _creatorRole2, value) Then
                    _creatorRole2 = value
                End If
            End Set
        End Property


        Public Property CreatorRole3() As Integer
            Get
                Return _creatorRole3
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("CreatorRole3", _creatorRole3, value) Then
                    _creatorRole3 = value
                End If
            End Set
        End Property

        Public Property CreatorRoleLevel1() As Integer
            Get
                Return _creatorRoleLevel1
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("CreatorRoleLevel1", _creatorRoleLevel1, value) Then
                    _creatorRoleLevel1 = value
                End If
            End Set
        End Property


        Public Property CreatorRoleLevel1Description() As String
            Get
                Return _creatorRoleLevel1Description
            End Get
            Set(ByVal value As String)
                If OnSetDirty("CreatorRoleLevel1Description", _creatorRoleLevel1Description, value) Then
                    _creatorRoleLevel1Description = value
                End If
            End Set
        End Property

        Public Property CreatorRoleLevel2() As Integer
            Get
                Return _creatorRoleLevel2
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("CreatorRoleLevel2", _creatorRoleLevel2, value) Then
                    _creatorRoleLevel2 = value
                End If
            End Set
        End Property

        Public Property CreatorRoleLevel2Description() As String
            Get
                Return _creatorRoleLevel2Description
            End Get
            Set(ByVal value As String)
                If OnSetDirty("CreatorRoleLevel2Description", _creatorRoleLevel2Description, value) Then
                    _creatorRoleLevel2Description = value
                End If
            End Set
        End Property


        Public Property CreatorRoleLevel3() As Integer
            Get
                Return _creatorRoleLevel3
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("CreatorRoleLevel3", _creatorRoleLevel3, value) Then
                    _creatorRoleLevel3 = value
                End If
            End Set
        End Property
        Public Property CreatorRoleLevel3Description() As String
            Get
                Return _creatorRoleLevel3Description
            End Get
            Set(ByVal value As String)
                If OnSetDirty("CreatorRoleLevel3Description", _creatorRoleLevel3Description, value) Then
                    _creatorRoleLevel3Description = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Not backed by a field and not tracked by OnSetDirty. Each read builds a new Guid with
        ''' the same fixed value, so every instance reports the same one and setting it is
        ''' impossible.
        ''' </summary>
        Public ReadOnly Property ApplicationID() As Guid
            Get
                ' Parsed from the braced text form on every read. A caller that reads it often can
                ' keep the returned value, because each read gives an equal Guid.
                Return New Guid("{B6CC4DB2-2D7F-4D84-8046-38BB8D78897B}")
            End Get
        End Property
        ''' <summary>
        ''' Stored as an Integer, unlike the Boolean Allow settings; no set of allowed values is
        ''' enforced here, and the same holds for the other Use settings.
        ''' </summary>
        Public Property UseCompany() As Integer
            Get
                Return _useCompany
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("UseCompany", _useCompany, value) Then
                    _useCompany = value
                End If
            End Set
        End Property

        Public Property UseAccount() As Integer
            Get
                Return _useAccount
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("UseAccount", _useAccount, value) Then
                    _useAccount = value
                End If
            End Set
        End Property

        Public Property AccountLabel() As String
            Get
                Return _accountLabel
            End Get
            Set(ByVal value As String)
                If OnSetDirty("AccountLabel", _accountLabel, value) Then
                    _accountLabel = value
                End If
            End Set
        End Property

        Public Property AccountSelection() As String
            Get
                Return _accountSelection
            End Get
            Set(ByVal value As String)
                If OnSetDirty("AccountSelection", _accountSelection, value) Then
                    _accountSelection = value
                End If
            End Set
        End Property

        Public Property AccountType() As String
            Get
                Return _accountType
            End Get
            Set(ByVal value As String)
                If OnSetDirty("AccountType", _accountType, value) Then
                    _accountType = value
                End If
            End Set
        End Property

        Public Property UseAssortment() As Integer
            Get
                Return _useAssortment
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("UseAssortment", _useAssortment, value) Then
                    _useAssortment = value
                End If
            End Set
        End Property


        Public Property AssortmentDefault() As Integer
            Get
                Return _assortmentDefault
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("AssortmentDefault", _assortmentDefault, value) Then
                    _assortmentDefault = value
                End If
            End Set
        End Property

        Public Property UseTransaction() As Integer
            Get
                Return _useTransaction
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("UseTransaction", _useTransaction, value) Then
                    _useTransaction = value
                End If
            End Set
        End Property

        Public Property UseItem() As Integer
            Get
                Return _useItem
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("UseItem", _useItem, value) Then
                    _useItem = value
                End If
            End Set
        End Property

        Public Property ItemDefault() As String
            Get
                Return _itemDefault
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ItemDefault", _itemDefault, value) Then
                    _itemDefault = value
                End If
            End Set
        End Property

        Public Property ItemDescription() As String
            Get
                Return _itemDescription
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ItemDescription", _itemDescription, value) Then
                    _itemDescription = value
                End If
            End Set
        End Property

        Public Property ItemStatus() As String
            Get
                Return _itemStatus
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ItemStatus", _itemStatus, value) Then
                    _itemStatus = value
                End If
            End Set
        End Property

        Public Property UseSerialNumber() As Integer
            Get
                Return _useSerialNumber
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("UseSerialNumber", _useSerialNumber, value) Then
                    _useSerialNumber = value
                End If
            End Set
        End Property


        Public Property ItemSelection() As String
            Get
                Return _itemSelection
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ItemSelection", _itemSelection, value) Then
                    _itemSelection = value
                End If
            End Set
        End Property

        Public Property ItemLabel() As String
            Get
                Return _itemLabel
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ItemLabel", _itemLabel, value) Then
                    _itemLabel = value
                End If
            End Set
        End Property
        Public Property UseOpportunity() As Integer
            Get
                Return _useOpportunity
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("UseOpportunity", _useOpportunity, value) Then
                    _useOpportunity = value
                End If
            End Set
        End Property

        Public Property OpportunityDefault() As Integer
            Get
                Return _opportunityDefault
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("OpportunityDefault", _opportunityDefault, value) Then
                    _opportunityDefault = value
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

        Public Property OpportunitySelection() As String
            Get
                Return _opportunitySelection
            End Get
            Set(ByVal value As String)
                If OnSetDirty("OpportunitySelection", _opportunitySelection, value) Then
                    _opportunitySelection = value
                End If
            End Set
        End Property


        Public Property UseProject() As Integer
            Get
                Return _useProject
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("UseProject", _useProject, value) Then
                    _useProject = value
                End If
            End Set
        End Property


        Public Property ProjectDefault() As String
            Get
                Return _projectDefault
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ProjectDefault", _projectDefault, value) Then
                    _projectDefault = value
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


        Public Property ProjectSelection() As String
            Get
                Return _projectSelection
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ProjectSelection", _projectSelection, value) Then
                    _projectSelection = value
                End If
            End Set
        End Property

        Public Property UseResource() As Integer
            Get
                Return _useResource
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("UseResource", _useResource, value) Then
                    _useResource = value
                End If
            End Set
        End Property


        Public Property ResourceLabel() As String
            Get
                Return _resourceLabel
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ResourceLabel", _resourceLabel, value) Then
                    _resourceLabel = value
                End If
            End Set
        End Property


        Public Property ResourceStatus() As String
            Get
                Return _resourceStatus
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ResourceStatus", _resourceStatus, value) Then
                    _resourceStatus = value
                End If
            End Set
        End Property


        Public Property ResourceType() As String
            Get
                Return _resourceType
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ResourceType", _resourceType, value) Then
                    _resourceType = value
                End If
            End Set
        End Property

        Public Property ResourceSelection() As String
            Get
                Return _resourceSelection
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ResourceSelection", _resourceSelection, value) Then
                    _resourceSelection = value
                End If
            End Set
        End Property

        Public Property AllowPublish() As Boolean
            Get
                Return _allowPublish
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("AllowPublish", _allowPublish, value) Then
                    _allowPublish = value
                End If
            End Set
        End Property

        Public Property AllowRating() As Boolean
            Get
                Return _allowRating
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("AllowRating", _allowRating, value) Then
                    _allowRating = value
                End If
            End Set
        End Property

        Public Property UsedInStatisticReports() As Boolean
            Get
                Return _usedInStatisticReports
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("UsedInStatisticReports", _usedInStatisticReports, value) Then
                    _usedInStatisticReports = value
                End If
            End Set
        End Property


        Public Property AllowApproval() As Boolean
            Get
                Return _allowApproval
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("AllowApproval", _allowApproval, value) Then
                    _allowApproval = value
                End If
            End Set
        End Property

        Public Property AllowScripting() As Boolean
            Get
                Return _allowScripting
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("AllowScripting", _allowScripting, value) Then
                    _allowScripting = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' EditRights and DeleteRights hold free text, separate from the numeric EditRightsType.
        ''' Setting one does not adjust the other, so a caller changing the rights model must update
        ''' each value it relies on.
        ''' </summary>
        Public Property EditRights() As String
            Get
                Return _editRights
            End Get
            Set(ByVal value As String)
                If OnSetDirty("EditRights", _editRights, value) Then
                    _editRights = value
                End If
            End Set
        End Property


        Public Property EditRightsType() As Integer
            Get
                Return _editRightsType
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("EditRightsType", _editRightsType, value) Then
                    _editRightsType = value
                End If
            End Set
        End Property
        Public Property EditRightTypeRoleLevel() As Integer
            Get
                Return _editRightTypeRoleLevel
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("EditRightTypeRoleLevel", _editRightTypeRoleLevel, value) Then
                    _editRightTypeRoleLevel = value
                End If
            End Set
        End Property

        Public Property EditRightTypeRoleReferencePoint() As String
            Get
                Return _editRightTypeRoleReferencePoint
            End Get
            Set(ByVal value As String)
                If OnSetDirty("EditRightTypeRoleReferencePoint", _editRightTypeRoleReferencePoint, value) Then
                    _editRightTypeRoleReferencePoint = value
                End If
            End Set
        End Property
        Public Property EditRightsOwner() As Integer
            Get
                Return _editRightsOwner
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("EditRightsOwner", _editRightsOwner, value) Then
                    _editRightsOwner = value
                End If
            End Set
        End Property

        Public Property EditRightsTypeValue() As String
            Get
                Return _editRightsTypeValue
            End Get
            Set(ByVal value As String)
                If OnSetDirty("EditRightsTypeValue", _editRightsTypeValue, value) Then
                    _editRightsTypeValue = value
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
        Public Property ViewRightTypeRoleLevel() As Integer
            Get
                Return _viewRightTypeRoleLevel
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("ViewRightTypeRoleLevel", _viewRightTypeRoleLevel, value) Then
                    _viewRightTypeRoleLevel = value
                End If
            End Set
        End Property

        Public Property ViewRightTypeRoleReferencePoint() As String
            Get
                Return _viewRightTypeRoleReferencePoint
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ViewRightTypeRoleReferencePoint", _viewRightTypeRoleReferencePoint, value) Then
                    _viewRightTypeRoleReferencePoint = value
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

        ''' <summary>
        ''' DefaultSecurityLevel and DefaultSecurityLevelTo are set independently; no ordering
        ''' between the two is enforced here.
        ''' </summary>
        Public Property DefaultSecurityLevel() As Integer
            Get
                Return _defaultSecurityLevel
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("DefaultSecurityLevel", _defaultSecurityLevel, value) Then
                    _defaultSecurityLevel = value
                End If
            End Set
        End Property
        Public Property DefaultSecurityLevelTo() As Integer
            Get
                Return _defaultSecurityLevelTo
            End Get
            Set(ByVal value As Integer)
                ' For example, DefaultSecurityLevel = 5 followed by DefaultSecurityLevelTo = 3
                ' stores 5 and 3 unchanged. Any check that the pair forms a sensible range belongs
                ' to the caller, before either assignment.
                If OnSetDirty("DefaultSecurityLevelTo", _defaultSecurityLevelTo, value) Then
                    _defaultSecurityLevelTo = value
                End If
            End Set
        End Property

        Public Property AllowEditSecurityLevel() As Boolean
            Get
                Return _allowEditSecurityLevel
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("AllowEditSecurityLevel", _allowEditSecurityLevel, value) Then
                    _allowEditSecurityLevel = value
                End If
            End Set
        End Property
        Public Property ShowEditRightsInformation() As Boolean
            Get
                Return _showEditRightsInformation
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("ShowEditRightsInformation", _showEditRightsInformation, value) Then
                    _showEditRightsInformation = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Boolean, unlike the Integer Use settings above, so it holds only on or off and cannot
        ''' carry a third state.
        ''' </summary>
        Public Property UseOwner() As Boolean
            Get
                Return _useOwner
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("UseOwner", _useOwner, value) Then
                    _useOwner = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' AllowCheckoutDays, ArchiveDays and DaysBeforeDeletion accept any Integer, including zero
        ''' and negative values; no range is checked here.
        ''' </summary>
        Public Property AllowCheckoutDays() As Integer
            Get
                Return _allowCheckoutDays
            End Get
            Set(ByVal value As Integer)
                ' For example, assigning -3 stores -3 and assigning 0 stores 0. Code that treats
                ' the value as a number of days must handle zero and negative values itself.
                If OnSetDirty("AllowCheckoutDays", _allowCheckoutDays, value) Then
                    _allowCheckoutDays = value
                End If
            End Set
        End Property

        Public Property ArchiveDays() As Integer
            Get
                Return _archiveDays
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("ArchiveDays", _archiveDays, value) Then
                    _archiveDays = value
                End If
            End Set
        End Property

        Public Property ArchiveMethods() As String
            Get
                Return _archiveMethods
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ArchiveMethods", _archiveMethods, value) Then
                    _archiveMethods = value
                End If
            End Set
        End Property

        Public Property DeleteRights() As String
            Get
                Return _deleteRights
            End Get
            Set(ByVal value As String)
                If OnSetDirty("DeleteRights", _deleteRights, value) Then
                    _deleteRights = value
                End If
            End Set
        End Property

        Public Property SystemType() As Boolean
            Get
                Return _systemType
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("SystemType", _systemType, value) Then
                    _systemType = value
                End If
            End Set
        End Property

        Public Property AllowReplies() As Boolean
            Get
                Return _allowReplies
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("AllowReplies", _allowReplies, value) Then
                    _allowReplies = value
                End If
            End Set
        End Property

        Public Property DaysBeforeDeletion() As Integer
            Get
                Return _daysBeforeDeletion
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("DaysBeforeDeletion", _daysBeforeDeletion, value) Then
                    _daysBeforeDeletion = value
                End If
            End Set
        End Property


        ''' <summary>
        ''' An Integer like the other Use settings. No lookup or validation of the number happens
        ''' here, and it is stored as given.
        ''' </summary>
        Public Property UseLanguageID() As Integer
            Get
                Return _useLanguageID
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("UseLanguageID", _useLanguageID, value) Then
                    _useLanguageID = value
                End If
            End Set
        End Property

        Public Property EnableTagging() As Boolean
            Get
                Return _enableTagging
            End Get
            Set(ByVal value As Boolean)
                If OnSetDirty("EnableTagging", _enableTagging, value) Then
                    _enableTagging = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' An Integer, stored as given with no fixed set of values enforced here.
        ''' </summary>
        Public Property FullText() As Integer
            Get
                Return _fullText
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("FullText", _fullText, value) Then
                    _fullText = value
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

        Public Property ActionOldMajorVersion() As String
            Get
                Return _actionOldMajorVersion
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ActionOldMajorVersion", _actionOldMajorVersion, value) Then
                    _actionOldMajorVersion = value
                End If
            End Set
        End Property

        Public Property NumberMajorVersionAllow() As Integer
            Get
                Return _numberMajorVersionAllow
            End Get
            Set(ByVal value As Integer)
                ' Any Integer is accepted, including 0 and negatives. No link to VersionType or
                ' ActionOldMajorVersion is checked when it is set.
                If OnSetDirty("NumberMajorVersionAllow", _numberMajorVersionAllow, value) Then
                    _numberMajorVersionAllow = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Creator, CreatedDate, Modifier and ModifiedDate are plain settable values tracked like
        ''' the rest. Nothing here fills them in automatically, and an unset date stays at
        ''' DateTime.MinValue.
        ''' </summary>
        Public Property Creator() As Integer
            Get
                Return _creator
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("Creator", _creator, value) Then
                    _creator = value
                End If
            End Set
        End Property
        Public Property CreatedDate() As DateTime
            Get
                Return _createdDate
            End Get
            Set(ByVal value As DateTime)
                ' The DateTime is stored with whatever Kind the caller gives it. No conversion to
                ' local or universal time is made, so dates compared later may need to be brought
                ' to the same Kind first. ModifiedDate behaves the same way.
                If OnSetDirty("CreatedDate", _createdDate, value) Then
                    _createdDate = value
                End If
            End Set
        End Property
        Public Property Modifier() As Integer
            Get
                Return _modifier
            End Get
            Set(ByVal value As Integer)
                If OnSetDirty("Modifier", _modifier, value) Then
                    _modifier = value
                End If
            End Set
        End Property
        Public Property ModifiedDate() As DateTime
            Get
                Return _modifiedDate
            End Get
            Set(ByVal value As DateTime)
                If OnSetDirty("ModifiedDate", _modifiedDate, value) Then
                    _modifiedDate = value
                End If
            End Set
        End Property
        Public Property ModifierFullName() As String
            Get
                Return _modifierFullName
            End Get
            Set(ByVal value As String)
                If OnSetDirty("ModifierFullName", _modifierFullName, value) Then
                    _modifierFullName = value
                End If
            End Set
        End Property
#End Region

#Region "OfficeDataBase"
        ''' <summary>
        ''' Every instance returns the same fixed string, typed Object as the base class declares
        ''' it.
        ''' </summary>
        Protected Overrides ReadOnly Property EntityName() As Object
            Get
                ' Because the property is typed Object, callers receive the string as Object and
                ' must convert it before using String members.
                Return "DocumentManagement"
            End Get
        End Property

#End Region
    End Class

    ''' <summary>
    ''' Typed list of DocumentData on top of CollectionBase. Every member forwards to the inner
    ''' List, so the base class's validation runs on each change.
    ''' </summary>
    Public Class DocumentDataCollection
        Inherits CollectionBase

        ''' <summary>
        ''' Creates an empty collection. The other two constructors chain through here, and
        ''' CollectionBase supplies the inner list they then fill.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal value As DocumentData)
            ' The single value is wrapped in a one-element array and handed to the array
            ' constructor. A Nothing value therefore fails at Add rather than giving an empty
            ' collection.
            Me.New(New DocumentData() {value})
        End Sub

        ''' <summary>
        ''' Copies the array's references into the collection. The array itself is not kept, so
        ''' later changes to its slots do not affect the collection, though changes inside the
        ''' DocumentData objects do show.
        ''' </summary>
        Public Sub New(ByVal values() As DocumentData)
            ' Runs the empty constructor first; VB requires a chained constructor call to be the
            ' first statement of a constructor.
            Me.New()

            Dim item As DocumentData
            ' values must not be Nothing, because For Each over Nothing throws
            ' NullReferenceException. An empty array leaves the collection empty. Items are added
            ' in array order, so index i holds values(i).
            For Each item In values
                ' Goes through Add, so each element meets the same validation. A Nothing element
                ' throws ArgumentNullException partway through the loop, and the constructor then
                ' fails as a whole, so the caller gets no collection at all.
                Me.Add(item)
            Next
        End Sub

        ''' <summary>
        ''' Default property, so coll(0) reads the first document and coll(0) = doc replaces it.
        ''' </summary>
        Default Public Property Item(ByVal index As Integer) As DocumentData
            Get
                ' The cast can fail with InvalidCastException only if something other than a
                ' DocumentData was put in through the base class's non-generic IList interface. An
                ' index outside 0 to Count - 1 throws ArgumentOutOfRangeException.
                Return DirectCast(List(index), DocumentData)
            End Get
            Set(ByVal value As DocumentData)
                ' Replacing an entry goes through the same base validation as Add, so Nothing is
                ' refused here too.
                List(index) = value
            End Set
        End Property

        Public Function Add(ByVal value As DocumentData) As Integer
            ' CollectionBase validates each value and throws ArgumentNullException for Nothing.
            ' Duplicates are accepted. The return value is the index of the new entry: with two
            ' documents already held, it is 2.
            Return List.Add(value)
        End Function

        Public Sub Remove(ByVal value As DocumentData)
            ' CollectionBase refuses Nothing and throws ArgumentException when the item is not in
            ' the list, so removing an absent document fails instead of doing nothing. Only the
            ' first entry equal to value is removed.
            List.Remove(value)
        End Sub

        Public Sub Insert(ByVal index As Integer, ByVal value As DocumentData)
            ' index may run from 0 to Count, and Count appends at the end. Anything outside that
            ' range throws ArgumentOutOfRangeException.
            List.Insert(index, value)
        End Sub

    End Class


End Namespace
