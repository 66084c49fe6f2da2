' Stand-in for the document server: 002's WCF service contracts, hosted with ServiceHost and
' BasicHttpBinding on 127.0.0.1 and answered from the data folder. Not the real server.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Text
Imports BrimeDor.Office.Client.Services
Imports BrimeDor.Office.Client.Utils

''' <summary>What every service shares: the data folder, the caller and the faults.</summary>
Public MustInherit Class ServiceBase
    Protected ReadOnly Server As DocumentServer
    Protected ReadOnly Store As RecordStore

    Protected Sub New(ByVal server As DocumentServer)
        Me.Server = server
        Store = New RecordStore(server.DataDirectory)
    End Sub

    ''' <summary>The user whose Basic credential the call carries; a fault when it is none of the server's users.</summary>
    Protected Function Caller(Of TFault As New)() As XElement
        Dim request = TryCast(OperationContext.Current.IncomingMessageProperties(HttpRequestMessageProperty.Name), HttpRequestMessageProperty)
        Dim user As XElement = Server.Users.FindByBasic(If(request Is Nothing, Nothing, request.Headers("Authorization")))
        If user IsNot Nothing Then Return user
        Throw Fault(Of TFault)("Access denied.", "", "InsufficientRightsException")
    End Function

    ''' <summary>
    ''' A fault with the service's own EntityFault detail, carrying one WSExceptionInfo, as the
    ''' client's ExceptionHelper reads it.
    ''' </summary>
    Protected Shared Function Fault(Of TFault As New)(ByVal message As String, ByVal propertyName As String, ByVal code As String) As FaultException(Of TFault)
        Dim detail As Object = New TFault()
        Dim infoType As Type = GetType(TFault).Assembly.GetType(GetType(TFault).Namespace & ".WSExceptionInfo")
        Dim info As Object = Activator.CreateInstance(infoType)
        info.Message = message
        info.Name = code
        info.PropertyName = propertyName
        Dim infos As Array = Array.CreateInstance(infoType, 1)
        infos.SetValue(info, 0)
        detail.Message = message
        detail.Exceptions = infos
        detail.DateTime = Date.Now
        Return New FaultException(Of TFault)(DirectCast(detail, TFault), New FaultReason(message), New FaultCode(code))
    End Function

    ''' <summary>Faults for each mandatory member of the entity that record leaves empty.</summary>
    Protected Sub CheckMandatory(Of TFault As New)(ByVal entityName As String, ByVal record As Object)
        For Each name As String In Metadata.MandatoryProperties(Server, entityName)
            If IsEmpty(ValueOf(record, name)) Then Throw Fault(Of TFault)(name & " is mandatory.", name, "MandatoryException")
        Next
    End Sub
End Class

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
Public Class DocumentManagementService
    Inherits ServiceBase
    Implements DocumentService.DocumentManagement

    Private ReadOnly _lock As New Object()

    Public Sub New(ByVal server As DocumentServer)
        MyBase.New(server)
    End Sub

    ''' <summary>The versions of a document, oldest first; versions are numbered 1, 2, 3...</summary>
    Private Function Versions(ByVal id As Guid) As List(Of Integer)
        Dim folder As String = Store.PathOf("documents", id.ToString())
        If Not Directory.Exists(folder) Then Return New List(Of Integer)
        Return Directory.GetFiles(folder, "*.xml").Select(Function(f) CInt(Path.GetFileNameWithoutExtension(f))).OrderBy(Function(v) v).ToList()
    End Function

    ''' <summary>The latest version of every document.</summary>
    Friend Function LatestDocuments() As List(Of DocumentService.DocumentManagementData)
        SyncLock _lock
            Return AllDocumentIds().Select(Function(d) Load(d, "")).ToList()
        End SyncLock
    End Function

    Private Function AllDocumentIds() As IEnumerable(Of Guid)
        Dim folder As String = Store.PathOf("documents")
        If Not Directory.Exists(folder) Then Return Enumerable.Empty(Of Guid)()
        Return Directory.GetDirectories(folder).Select(Function(d) New Guid(Path.GetFileName(d)))
    End Function

    ''' <summary>The document that data names by ID or else by DocumentNumber.</summary>
    Private Function Find(ByVal data As DocumentService.DocumentManagementData) As Guid
        Dim id As Guid = If(ValueOf(data, "ID"), Guid.Empty)
        If id <> Guid.Empty Then Return If(Versions(id).Any(), id, Guid.Empty)
        Return IdOfNumber(If(ValueOf(data, "DocumentNumber"), 0))
    End Function

    Private Function IdOfNumber(ByVal number As Integer) As Guid
        Return AllDocumentIds().FirstOrDefault(Function(d) CInt(ValueOf(Load(d, ""), "DocumentNumber")) = number)
    End Function

    ''' <summary>The given version, or the latest one when version is empty.</summary>
    Private Function Load(ByVal id As Guid, ByVal version As String) As DocumentService.DocumentManagementData
        Dim number As Integer = If(String.IsNullOrEmpty(version), Versions(id).LastOrDefault(), CInt(Val(version)))
        Return Store.Load(Of DocumentService.DocumentManagementData)("documents", id.ToString(), number & ".xml")
    End Function

    ''' <summary>True when someone other than the user holds the document checked out.</summary>
    Friend Shared Function CheckedOutByAnother(ByVal record As DocumentService.DocumentManagementData, ByVal user As XElement) As Boolean
        Dim holder As String = CStr(ValueOf(record, "CheckedOutBy"))
        Return holder <> "" AndAlso holder <> "0" AndAlso holder <> user.@resourceId
    End Function

    Private Shared Sub CheckOutTo(ByVal record As DocumentService.DocumentManagementData, ByVal user As XElement)
        SetValue(record, "CheckedOut", Date.Now)
        SetValue(record, "CheckedOutBy", user.@resourceId)
        SetValue(record, "CheckedOutByName", user.@fullName)
    End Sub

    ''' <summary>
    ''' The document with the number (the version given, or else its latest), first checked out
    ''' to the user when checkOut is set and no one else holds it; Nothing when there is none.
    ''' </summary>
    Friend Function ByNumber(ByVal number As Integer, ByVal version As String, ByVal user As XElement, ByVal checkOut As Boolean) As DocumentService.DocumentManagementData
        SyncLock _lock
            Dim id As Guid = IdOfNumber(number)
            Dim record = If(id = Guid.Empty, Nothing, Load(id, version))
            If record IsNot Nothing AndAlso checkOut AndAlso Not CheckedOutByAnother(record, user) Then
                CheckOutTo(record, user)
                Keep(record)
            End If
            Return record
        End SyncLock
    End Function

    Private Sub Keep(ByVal record As DocumentService.DocumentManagementData)
        Store.Save(record, "documents", ValueOf(record, "ID").ToString(), CStr(ValueOf(record, "Version")) & ".xml")
    End Sub

    ''' <summary>
    ''' What a reply tells beside the stored members: the document's latest version, and whether
    ''' the caller may save a new version of this one (the latest, held by no one else).
    ''' </summary>
    Private Sub Describe(ByVal record As DocumentService.DocumentManagementData, ByVal user As XElement)
        Dim latest As String = CStr(Versions(DirectCast(ValueOf(record, "ID"), Guid)).Last())
        SetValue(record, "ActiveVersion", latest)
        SetValue(record, "AllowToSaveNewVersion", CStr(ValueOf(record, "Version")) = latest AndAlso Not CheckedOutByAnother(record, user))
    End Sub

    Private Function Existing(ByVal data As DocumentService.DocumentManagementData) As DocumentService.DocumentManagementData
        Dim id As Guid = Find(data)
        Dim record = If(id = Guid.Empty, Nothing, Load(id, CStr(ValueOf(data, "VersionToDealWith"))))
        If record Is Nothing Then Throw Fault(Of DocumentService.EntityFault)("The document does not exist.", "ID", "EntityNotFoundException")
        Return record
    End Function

    Public Function Retrieve(ByVal data As DocumentService.DocumentManagementData) As DocumentService.DocumentManagementData Implements DocumentService.DocumentManagement.Retrieve
        Dim user As XElement = Caller(Of DocumentService.EntityFault)()
        SyncLock _lock
            Dim record = Existing(data)
            If CBool(If(ValueOf(data, "AllowToCheckOut"), False)) Then
                If CheckedOutByAnother(record, user) Then
                    Throw Fault(Of DocumentService.EntityFault)("The document is checked out by " & CStr(ValueOf(record, "CheckedOutByName")) & ".", "CheckedOut", "CheckedOutException")
                End If
                CheckOutTo(record, user)
                Keep(record)
            ElseIf CBool(If(ValueOf(data, "AllowToCheckIn"), False)) Then
                SetValue(record, "CheckedOut", Nothing)
                SetValue(record, "CheckedOutBy", Nothing)
                SetValue(record, "CheckedOutByName", Nothing)
                Keep(record)
            End If
            Describe(record, user)
            Return record
        End SyncLock
    End Function

    ''' <summary>A new document of the type, with the type's defaults; nothing is stored yet.</summary>
    Public Function OpenNew(ByVal data As DocumentService.DocumentManagementData) As DocumentService.DocumentManagementData Implements DocumentService.DocumentManagement.OpenNew
        Caller(Of DocumentService.EntityFault)()
        Dim type As XElement = DocumentTypeService.Find(Server, CInt(If(ValueOf(data, "Type"), 0)))
        If type Is Nothing Then Throw Fault(Of DocumentService.EntityFault)("The document type does not exist.", "Type", "EntityNotFoundException")
        Dim record As New DocumentService.DocumentManagementData()
        SetValue(record, "Type", type.@ID)
        SetValue(record, "TypeDescription", type.@TypeDescription)
        SetValue(record, "SecurityLevel", If(type.@DefaultSecurityLevel, "10"))
        SetValue(record, "Status", 10)
        Return record
    End Function

    Public Function Validate(ByVal data As DocumentService.DocumentManagementData) As DocumentService.DocumentManagementData Implements DocumentService.DocumentManagement.Validate
        Caller(Of DocumentService.EntityFault)()
        Dim record As New DocumentService.DocumentManagementData()
        Dim id As Guid = Find(data)
        If id <> Guid.Empty Then record = Load(id, "")
        Merge(record, data)
        CheckMandatory(Of DocumentService.EntityFault)("DocumentManagement", record)
        Return record
    End Function

    ''' <summary>
    ''' Stores the dirty members: a new document gets its ID, number and version 1; an existing
    ''' one is changed in place, or as a new version when IsSaveNewVersion is set.
    ''' </summary>
    Public Function Save(ByVal data As DocumentService.DocumentManagementData) As DocumentService.DocumentManagementData Implements DocumentService.DocumentManagement.Save
        Dim user As XElement = Caller(Of DocumentService.EntityFault)()
        SyncLock _lock
            Dim id As Guid = Find(data)
            Dim record As DocumentService.DocumentManagementData
            If id = Guid.Empty Then
                record = New DocumentService.DocumentManagementData()
                Merge(record, data)
                SetValue(record, "ID", Guid.NewGuid())
                SetValue(record, "DocumentNumber", AllDocumentIds().Select(Function(d) CInt(ValueOf(Load(d, ""), "DocumentNumber"))).DefaultIfEmpty(0).Max() + 1)
                SetValue(record, "Version", "1")
                If IsEmpty(ValueOf(record, "Owner")) Then SetValue(record, "Owner", user.@resourceId)
            Else
                record = Load(id, "")
                If CheckedOutByAnother(record, user) Then
                    Throw Fault(Of DocumentService.EntityFault)("The document is checked out by " & CStr(ValueOf(record, "CheckedOutByName")) & ".", "CheckedOut", "CheckedOutException")
                End If
                Merge(record, data)
                If CBool(If(ValueOf(data, "IsSaveNewVersion"), False)) Then SetValue(record, "Version", CStr(Versions(id).Last() + 1))
            End If
            If CBool(If(ValueOf(data, "AllowToCheckOut"), False)) Then
                CheckOutTo(record, user)
            ElseIf CBool(If(ValueOf(data, "AllowToCheckIn"), False)) Then
                SetValue(record, "CheckedOut", Nothing)
                SetValue(record, "CheckedOutBy", Nothing)
                SetValue(record, "CheckedOutByName", Nothing)
            End If
            ' The type's description is the server's, whatever description came with the type.
            Dim type As XElement = DocumentTypeService.Find(Server, CInt(If(ValueOf(record, "Type"), 0)))
            If type IsNot Nothing Then SetValue(record, "TypeDescription", type.@TypeDescription)
            ' Requests of this call, not members of the document.
            SetValue(record, "AllowToCheckOut", False)
            SetValue(record, "AllowToCheckIn", False)
            SetValue(record, "IsSaveNewVersion", False)
            CheckMandatory(Of DocumentService.EntityFault)("DocumentManagement", record)
            Keep(record)
            Describe(record, user)
            Return record
        End SyncLock
    End Function

    Public Sub Delete(ByVal data As DocumentService.DocumentManagementData) Implements DocumentService.DocumentManagement.Delete
        Caller(Of DocumentService.EntityFault)()
        SyncLock _lock
            Dim record = Existing(data)
            Dim id As String = ValueOf(record, "ID").ToString()
            If IsEmpty(ValueOf(data, "VersionToDealWith")) Then
                Directory.Delete(Store.PathOf("documents", id), True)
            Else
                File.Delete(Store.PathOf("documents", id, CStr(ValueOf(record, "Version")) & ".xml"))
            End If
        End SyncLock
    End Sub

    Public Function Create(ByVal data As DocumentService.DocumentManagementData) As DocumentService.DocumentManagementData Implements DocumentService.DocumentManagement.Create
        Return Save(data)
    End Function

    Public Sub Update(ByVal data As DocumentService.DocumentManagementData) Implements DocumentService.DocumentManagement.Update
        Save(data)
    End Sub

    Public Function RetrieveSet(ByVal data As DocumentService.RetrieveCriteria) As DocumentService.DataSet Implements DocumentService.DocumentManagement.RetrieveSet
        Caller(Of DocumentService.EntityFault)()
        Return New DocumentService.DataSet With {.Entities = AllDocumentIds().Select(Function(d) Load(d, "")).
            Where(Function(r) Matches(r, data.FilterQuery)).ToArray()}
    End Function

    Friend Shared Function Matches(ByVal record As Object, ByVal query As Object) As Boolean
        If query Is Nothing OrElse query.Properties Is Nothing Then Return True
        For Each condition As Object In query.Properties
            If Not String.Equals(Convert.ToString(ValueOf(record, condition.PropertyName)), Convert.ToString(condition.PropertyValue), StringComparison.OrdinalIgnoreCase) Then Return False
        Next
        Return True
    End Function
End Class

''' <summary>Binary messages: a body or attachment uploaded and downloaded in chunks by MessageID and Sequence.</summary>
<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
Public Class BinaryServiceHost
    Inherits ServiceBase
    Implements BinaryService.Binary

    Public Sub New(ByVal server As DocumentServer)
        MyBase.New(server)
    End Sub

    Private Function Folder(ByVal data As BinaryService.BinaryData) As String
        Dim folderName As String = Store.PathOf("binaries", data.MessageID.Value.ToString())
        If Not Directory.Exists(folderName) Then Throw Fault(Of BinaryService.EntityFault)("The binary message does not exist.", "MessageID", "EntityNotFoundException")
        Return folderName
    End Function

    Public Function Create(ByVal data As BinaryService.BinaryData) As BinaryService.BinaryData Implements BinaryService.Binary.Create
        Caller(Of BinaryService.EntityFault)()
        Dim messageId As Guid = Guid.NewGuid()
        Directory.CreateDirectory(Store.PathOf("binaries", messageId.ToString()))
        Return New BinaryService.BinaryData With {.MessageID = New BinaryService.EntityGuid With {.Value = messageId}}
    End Function

    Public Function Save(ByVal data As BinaryService.BinaryData) As BinaryService.BinaryData Implements BinaryService.Binary.Save
        Caller(Of BinaryService.EntityFault)()
        File.WriteAllBytes(Path.Combine(Folder(data), data.Sequence.Value & ".bin"), DirectCast(data.Data.Value, Byte()))
        Return New BinaryService.BinaryData With {.MessageID = data.MessageID, .Sequence = data.Sequence}
    End Function

    ''' <summary>The chunk at Sequence; Data is Nothing past the last chunk.</summary>
    Public Function Retrieve(ByVal data As BinaryService.BinaryData) As BinaryService.BinaryData Implements BinaryService.Binary.Retrieve
        Caller(Of BinaryService.EntityFault)()
        Dim chunk As String = Path.Combine(Folder(data), data.Sequence.Value & ".bin")
        Dim result As New BinaryService.BinaryData With {.MessageID = data.MessageID, .Sequence = data.Sequence}
        If File.Exists(chunk) Then result.Data = New BinaryService.EntityObject With {.Value = File.ReadAllBytes(chunk)}
        Return result
    End Function

    Public Sub Delete(ByVal data As BinaryService.BinaryData) Implements BinaryService.Binary.Delete
        Caller(Of BinaryService.EntityFault)()
        Directory.Delete(Folder(data), True)
    End Sub

    Public Sub Update(ByVal data As BinaryService.BinaryData) Implements BinaryService.Binary.Update
        Save(data)
    End Sub

    Public Function OpenNew(ByVal data As BinaryService.BinaryData) As BinaryService.BinaryData Implements BinaryService.Binary.OpenNew
        Return Create(data)
    End Function

    Public Function Validate(ByVal data As BinaryService.BinaryData) As BinaryService.BinaryData Implements BinaryService.Binary.Validate
        Folder(data)
        Return data
    End Function

    Public Function RetrieveSet(ByVal data As BinaryService.RetrieveCriteria) As System.Data.DataSet Implements BinaryService.Binary.RetrieveSet
        Throw Fault(Of BinaryService.EntityFault)("Binary messages are read by MessageID.", "", "NotSupportedException")
    End Function

    ''' <summary>A new message holding a copy of another message's chunks, for one download.</summary>
    Friend Function Copy(ByVal messageId As Guid) As Guid
        Dim copyId As Guid = Guid.NewGuid()
        Dim target As String = Store.PathOf("binaries", copyId.ToString())
        Directory.CreateDirectory(target)
        For Each chunk As String In Directory.GetFiles(Store.PathOf("binaries", messageId.ToString()))
            File.Copy(chunk, Path.Combine(target, Path.GetFileName(chunk)))
        Next
        Return copyId
    End Function
End Class

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
Public Class DocumentAttachmentServiceHost
    Inherits ServiceBase
    Implements DocumentAttachmentService.DocumentAttachment

    Private ReadOnly _binaries As BinaryServiceHost

    Public Sub New(ByVal server As DocumentServer, ByVal binaries As BinaryServiceHost)
        MyBase.New(server)
        _binaries = binaries
    End Sub

    Private Function AllAttachments() As IEnumerable(Of DocumentAttachmentService.DocumentAttachmentData)
        Dim folder As String = Store.PathOf("attachments")
        If Not Directory.Exists(folder) Then Return Enumerable.Empty(Of DocumentAttachmentService.DocumentAttachmentData)()
        Return Directory.GetFiles(folder, "*.xml").Select(Function(f) Store.Load(Of DocumentAttachmentService.DocumentAttachmentData)("attachments", Path.GetFileName(f)))
    End Function

    ''' <summary>Stores the attachment record; its file stays in the binary message the client uploaded.</summary>
    Public Function Save(ByVal data As DocumentAttachmentService.DocumentAttachmentData) As DocumentAttachmentService.DocumentAttachmentData Implements DocumentAttachmentService.DocumentAttachment.Save
        Caller(Of DocumentAttachmentService.EntityFault)()
        CheckMandatory(Of DocumentAttachmentService.EntityFault)("DocumentAttachment", data)
        Dim record As New DocumentAttachmentService.DocumentAttachmentData()
        Merge(record, data)
        If IsEmpty(ValueOf(record, "ID")) Then SetValue(record, "ID", Guid.NewGuid())
        SetValue(record, "PrepareDownload", False)
        Store.Save(record, "attachments", ValueOf(record, "ID").ToString() & ".xml")
        Return record
    End Function

    ''' <summary>The attachment; with PrepareDownload, MessageID names a copy of its file that the client deletes after reading.</summary>
    Public Function Retrieve(ByVal data As DocumentAttachmentService.DocumentAttachmentData) As DocumentAttachmentService.DocumentAttachmentData Implements DocumentAttachmentService.DocumentAttachment.Retrieve
        Caller(Of DocumentAttachmentService.EntityFault)()
        Dim record = Store.Load(Of DocumentAttachmentService.DocumentAttachmentData)("attachments", ValueOf(data, "ID").ToString() & ".xml")
        If record Is Nothing Then Throw Fault(Of DocumentAttachmentService.EntityFault)("The attachment does not exist.", "ID", "EntityNotFoundException")
        If CBool(If(ValueOf(data, "PrepareDownload"), False)) Then SetValue(record, "MessageID", _binaries.Copy(DirectCast(ValueOf(record, "MessageID"), Guid)))
        Return record
    End Function

    Public Function RetrieveSet(ByVal data As DocumentAttachmentService.RetrieveCriteria) As DocumentAttachmentService.DataSet Implements DocumentAttachmentService.DocumentAttachment.RetrieveSet
        Caller(Of DocumentAttachmentService.EntityFault)()
        Return New DocumentAttachmentService.DataSet With {.Entities = AllAttachments().Where(Function(a) DocumentManagementService.Matches(a, data.FilterQuery)).ToArray()}
    End Function

    Public Function Create(ByVal data As DocumentAttachmentService.DocumentAttachmentData) As DocumentAttachmentService.DocumentAttachmentData Implements DocumentAttachmentService.DocumentAttachment.Create
        Return Save(data)
    End Function

    Public Sub Update(ByVal data As DocumentAttachmentService.DocumentAttachmentData) Implements DocumentAttachmentService.DocumentAttachment.Update
        Save(data)
    End Sub

    Public Sub Delete(ByVal data As DocumentAttachmentService.DocumentAttachmentData) Implements DocumentAttachmentService.DocumentAttachment.Delete
        Retrieve(data)
        File.Delete(Store.PathOf("attachments", ValueOf(data, "ID").ToString() & ".xml"))
    End Sub

    Public Function OpenNew(ByVal data As DocumentAttachmentService.DocumentAttachmentData) As DocumentAttachmentService.DocumentAttachmentData Implements DocumentAttachmentService.DocumentAttachment.OpenNew
        Return New DocumentAttachmentService.DocumentAttachmentData()
    End Function

    Public Function Validate(ByVal data As DocumentAttachmentService.DocumentAttachmentData) As DocumentAttachmentService.DocumentAttachmentData Implements DocumentAttachmentService.DocumentAttachment.Validate
        CheckMandatory(Of DocumentAttachmentService.EntityFault)("DocumentAttachment", data)
        Return data
    End Function
End Class

''' <summary>Document types, read from documenttypes.xml.</summary>
<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
Public Class DocumentTypeService
    Inherits ServiceBase
    Implements Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType

    Public Sub New(ByVal server As DocumentServer)
        MyBase.New(server)
    End Sub

    Friend Shared Function Find(ByVal server As DocumentServer, ByVal id As Integer) As XElement
        Return XDocument.Load(server.DataFile("documenttypes.xml")).Root.Elements("type").FirstOrDefault(Function(t) CInt(t.@ID) = id)
    End Function

    Public Function Retrieve(ByVal data As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData Implements Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Retrieve
        Caller(Of Global.BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault)()
        Dim type As XElement = Find(Server, CInt(If(ValueOf(data, "ID"), 0)))
        If type Is Nothing Then Throw Fault(Of Global.BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault)("The document type does not exist.", "ID", "EntityNotFoundException")
        Return FromElement(Of Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData)(type)
    End Function

    Public Function RetrieveSet(ByVal data As Global.BrimeDor.Office.Client.Services.DocumentTypeService.RetrieveCriteria) As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DataSet Implements Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.RetrieveSet
        Caller(Of Global.BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault)()
        Return New Global.BrimeDor.Office.Client.Services.DocumentTypeService.DataSet With {.Entities = XDocument.Load(Server.DataFile("documenttypes.xml")).Root.Elements("type").
            Select(Function(t) FromElement(Of Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData)(t)).ToArray()}
    End Function

    Public Function Create(ByVal data As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData Implements Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Create
        Throw ReadOnlyFault()
    End Function

    Public Sub Update(ByVal data As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) Implements Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Update
        Throw ReadOnlyFault()
    End Sub

    Public Sub Delete(ByVal data As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) Implements Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Delete
        Throw ReadOnlyFault()
    End Sub

    Public Function OpenNew(ByVal data As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData Implements Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.OpenNew
        Throw ReadOnlyFault()
    End Function

    Public Function Validate(ByVal data As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData Implements Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Validate
        Throw ReadOnlyFault()
    End Function

    Public Function Save(ByVal data As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData Implements Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Save
        Throw ReadOnlyFault()
    End Function

    Private Shared Function ReadOnlyFault() As Exception
        Return Fault(Of Global.BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault)("Document types are maintained on the server.", "", "NotSupportedException")
    End Function
End Class

''' <summary>The properties of each entity: the members of its data contract, mandatory as metadata.xml says.</summary>
<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
Public Class Metadata
    Inherits ServiceBase
    Implements MetadataService.entities

    Private Shared ReadOnly Contracts As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase) From {
        {"DocumentManagement", GetType(DocumentService.DocumentManagementData)},
        {"DocumentAttachment", GetType(DocumentAttachmentService.DocumentAttachmentData)},
        {"DocumentType", GetType(Global.BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData)},
        {"Binary", GetType(BinaryService.BinaryData)},
        {"Profile", GetType(ProfileService.ProfileData)},
        {"Request", GetType(RequestService.RequestData)}}

    Public Sub New(ByVal server As DocumentServer)
        MyBase.New(server)
    End Sub

    Friend Shared Function MandatoryProperties(ByVal server As DocumentServer, ByVal entity As String) As IEnumerable(Of String)
        Return XDocument.Load(server.DataFile("metadata.xml")).Root.Elements("entity").
            Where(Function(e) String.Equals(e.@name, entity, StringComparison.OrdinalIgnoreCase)).
            Elements("mandatory").Select(Function(m) m.@property).ToList()
    End Function

    Public Function Retrieve(ByVal entity As String) As MetadataService.MetadataEntity Implements MetadataService.entities.Retrieve
        Dim contract As Type = Nothing
        Dim properties As New List(Of MetadataService.MetadataProperty)
        If Contracts.TryGetValue(entity, contract) Then
            Dim mandatory = MandatoryProperties(Server, entity)
            For Each member In Members(contract)
                properties.Add(New MetadataService.MetadataProperty With {.Name = member.Name, .SourceName = member.Name,
                    .Mandatory = mandatory.Contains(member.Name)})
            Next
        End If
        Return New MetadataService.MetadataEntity With {.Name = entity,
            .Interface = New MetadataService.MetadataInterface With {.Properties = properties.ToArray()}}
    End Function

    Public Function DefinedEntities() As MetadataService.DefinedEntity() Implements MetadataService.entities.DefinedEntities
        Return Contracts.Keys.Select(Function(k) New MetadataService.DefinedEntity With {.Name = k, .Description = k}).ToArray()
    End Function
End Class

''' <summary>
''' Profile settings: the server's defaults (profile-defaults.xml) under each user's own
''' settings (profiles/user.xml).
''' </summary>
<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
Public Class ProfileServiceHost
    Inherits ServiceBase
    Implements ProfileService.Profile

    Private ReadOnly _lock As New Object()
    ''' <summary>The user's licence type (the client's SETTING_USER_LICENSE_TYPE): this stand-in gives none and keeps none.</summary>
    Private Const LicenceSetting As String = "UserLicenseType"

    Public Sub New(ByVal server As DocumentServer)
        MyBase.New(server)
    End Sub

    Private Function UserFile(ByVal user As XElement) As String
        Return Store.PathOf("profiles", CStr(user.@name).ToLowerInvariant() & ".xml")
    End Function

    Private Function Settings(ByVal fileName As String) As XDocument
        If File.Exists(fileName) Then Return XDocument.Load(fileName)
        Return New XDocument(New XElement("settings"))
    End Function

    Public Function RetrieveSet(ByVal data As ProfileService.RetrieveCriteria) As ProfileService.DataSet Implements ProfileService.Profile.RetrieveSet
        Dim user As XElement = Caller(Of ProfileService.EntityFault)()
        Dim merged As New Dictionary(Of String, XElement)(StringComparer.OrdinalIgnoreCase)
        SyncLock _lock
            For Each setting In Settings(Server.DataFile("profile-defaults.xml")).Root.Elements("setting").Concat(Settings(UserFile(user)).Root.Elements("setting"))
                merged(setting.@SettingGroup & "|" & setting.@Name) = setting
            Next
        End SyncLock
        ' Who the caller is, as the users file says: the add-ins read it as their resource.
        For Each identity In {New XElement("setting", New XAttribute("SettingGroup", 2), New XAttribute("Type", 0), New XAttribute("Name", "ResourceID"), New XAttribute("Value", user.@resourceId)),
                              New XElement("setting", New XAttribute("SettingGroup", 2), New XAttribute("Type", 0), New XAttribute("Name", "ResourceName"), New XAttribute("Value", user.@fullName))}
            merged("2|" & identity.@Name) = identity
        Next
        Return New ProfileService.DataSet With {.Entities = merged.Values.Where(Function(s) Not String.Equals(s.@Name, LicenceSetting, StringComparison.OrdinalIgnoreCase)).
            Select(Function(s) FromElement(Of ProfileService.ProfileData)(s)).Where(Function(p) DocumentManagementService.Matches(p, data.FilterQuery)).ToArray()}
    End Function

    ''' <summary>Stores the user's own value of the setting named by group and name.</summary>
    Public Sub Update(ByVal data As ProfileService.ProfileData) Implements ProfileService.Profile.Update
        Dim user As XElement = Caller(Of ProfileService.EntityFault)()
        CheckMandatory(Of ProfileService.EntityFault)("Profile", data)
        If String.Equals(data.Name.Value, LicenceSetting, StringComparison.OrdinalIgnoreCase) Then Throw Fault(Of ProfileService.EntityFault)("The licence type is not a user's setting.", "Name", "InsufficientRightsException")
        SyncLock _lock
            Dim doc As XDocument = Settings(UserFile(user))
            Remove(doc, data)
            doc.Root.Add(New XElement("setting", New XAttribute("SettingGroup", data.SettingGroup.Value), New XAttribute("Type", data.Type.Value),
                                      New XAttribute("Name", data.Name.Value), New XAttribute("Value", Convert.ToString(data.Value.Value))))
            Directory.CreateDirectory(Path.GetDirectoryName(UserFile(user)))
            doc.Save(UserFile(user))
        End SyncLock
    End Sub

    Public Sub Delete(ByVal data As ProfileService.ProfileData) Implements ProfileService.Profile.Delete
        Dim user As XElement = Caller(Of ProfileService.EntityFault)()
        SyncLock _lock
            Dim doc As XDocument = Settings(UserFile(user))
            Remove(doc, data)
            Directory.CreateDirectory(Path.GetDirectoryName(UserFile(user)))
            doc.Save(UserFile(user))
        End SyncLock
    End Sub

    Private Shared Sub Remove(ByVal doc As XDocument, ByVal data As ProfileService.ProfileData)
        doc.Root.Elements("setting").Where(Function(s) CInt(s.@SettingGroup) = data.SettingGroup.Value AndAlso
                                               String.Equals(s.@Name, data.Name.Value, StringComparison.OrdinalIgnoreCase)).Remove()
    End Sub

    Public Function Create(ByVal data As ProfileService.ProfileData) As ProfileService.ProfileData Implements ProfileService.Profile.Create
        Update(data)
        Return data
    End Function

    Public Function Save(ByVal data As ProfileService.ProfileData) As ProfileService.ProfileData Implements ProfileService.Profile.Save
        Update(data)
        Return data
    End Function

    Public Function Retrieve(ByVal data As ProfileService.ProfileData) As ProfileService.ProfileData Implements ProfileService.Profile.Retrieve
        Dim criteria As New ProfileService.RetrieveCriteria With {.FilterQuery = New ProfileService.FilterQuery With {.Properties = {
            New ProfileService.QueryProperty With {.PropertyName = "SettingGroup", .Operation = "=", .PropertyValue = data.SettingGroup.Value},
            New ProfileService.QueryProperty With {.PropertyName = "Name", .Operation = "=", .PropertyValue = data.Name.Value}}}}
        Dim found = RetrieveSet(criteria).Entities.FirstOrDefault()
        If found Is Nothing Then Throw Fault(Of ProfileService.EntityFault)("The setting does not exist.", "Name", "EntityNotFoundException")
        Return found
    End Function

    Public Function OpenNew(ByVal data As ProfileService.ProfileData) As ProfileService.ProfileData Implements ProfileService.Profile.OpenNew
        Return New ProfileService.ProfileData()
    End Function

    Public Function Validate(ByVal data As ProfileService.ProfileData) As ProfileService.ProfileData Implements ProfileService.Profile.Validate
        CheckMandatory(Of ProfileService.EntityFault)("Profile", data)
        Return data
    End Function
End Class

''' <summary>Requests, read from requests.xml.</summary>
<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
Public Class RequestServiceHost
    Inherits ServiceBase
    Implements RequestService.Request

    Public Sub New(ByVal server As DocumentServer)
        MyBase.New(server)
    End Sub

    Friend Function AllRequests() As IEnumerable(Of XElement)
        Return XDocument.Load(Server.DataFile("requests.xml")).Root.Elements("request")
    End Function

    Public Function Retrieve(ByVal data As RequestService.RequestData) As RequestService.RequestData Implements RequestService.Request.Retrieve
        Caller(Of RequestService.EntityFault)()
        Dim id As Guid = If(data Is Nothing, Guid.Empty, data.RequestID.Value)
        Dim found As XElement = AllRequests().FirstOrDefault(Function(r) New Guid(r.@RequestID) = id)
        If found Is Nothing Then Throw Fault(Of RequestService.EntityFault)("The request does not exist.", "RequestID", "EntityNotFoundException")
        Return FromElement(Of RequestService.RequestData)(found)
    End Function

    Public Function RetrieveSet(ByVal data As RequestService.RetrieveCriteria) As System.Data.DataSet Implements RequestService.Request.RetrieveSet
        Throw Fault(Of RequestService.EntityFault)("Requests are listed by docs/XMLDownload.aspx?Topic=Requests.", "", "NotSupportedException")
    End Function

    Public Function Create(ByVal data As RequestService.RequestData) As RequestService.RequestData Implements RequestService.Request.Create
        Throw ReadOnlyFault()
    End Function

    Public Sub Update(ByVal data As RequestService.RequestData) Implements RequestService.Request.Update
        Throw ReadOnlyFault()
    End Sub

    Public Sub Delete(ByVal data As RequestService.RequestData) Implements RequestService.Request.Delete
        Throw ReadOnlyFault()
    End Sub

    Public Function OpenNew(ByVal data As RequestService.RequestData) As RequestService.RequestData Implements RequestService.Request.OpenNew
        Throw ReadOnlyFault()
    End Function

    Public Function Validate(ByVal data As RequestService.RequestData) As RequestService.RequestData Implements RequestService.Request.Validate
        Throw ReadOnlyFault()
    End Function

    Public Function Save(ByVal data As RequestService.RequestData) As RequestService.RequestData Implements RequestService.Request.Save
        Throw ReadOnlyFault()
    End Function

    Private Shared Function ReadOnlyFault() As Exception
        Return Fault(Of RequestService.EntityFault)("Requests are made on the server's request pages.", "", "NotSupportedException")
    End Function
End Class
