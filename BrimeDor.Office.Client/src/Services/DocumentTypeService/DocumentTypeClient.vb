' Defines two data contracts and a proxy for a remote document-type service. A caller builds a
' DocumentTypeData or a RetrieveCriteria, passes it to a DocumentTypeClient method, and the method
' forwards it over the ClientBase channel and hands back the deserialized reply. RetrieveSet
' answers with a DataSet whose Entities array holds the matching DocumentTypeData records together
' with a SessionID. Both contract classes keep XML elements they do not recognise in
' ExtensionData, so a read-modify-send round trip carries them back to the service. Their setters
' raise PropertyChanged only when the incoming value differs from the stored one.
Option Strict On
Option Explicit On


Namespace Services.DocumentTypeService
    
    ''' <summary>
    ''' PropertyValue is declared as Object, so the data contract serializer only accepts a runtime
    ''' value whose type appears in this KnownType list. Assigning any other type makes
    ''' serialization fail when a request containing this QueryProperty is sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="QueryProperty", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityBoolean)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityGuid)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.WSExceptionInfo())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.WelriVelBaseFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.DataSet)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.QueryProperty())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.FilterQuery)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.RetrieveCriteria)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityDateTime)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.WSExceptionInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityInteger)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityString))>  _
    Public Class QueryProperty
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps the extension data out of the binary formatter path enabled by
        ''' Serializable. The data contract serializer fills and reads this field through
        ''' IExtensibleDataObject instead.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a binary-serialized stream that lacks this field still deserialize,
        ''' leaving the field Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OperationField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertyNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertyValueField As Object
        
        ''' <summary>
        ''' Hidden from designers and property grids because it holds opaque serializer data rather
        ''' than anything a user can edit.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Operation() As String
            Get
                Return Me.OperationField
            End Get
            Set
                ' ReferenceEquals compares object identity rather than text. Assigning an equal
                ' string held in a different instance still stores it and raises the event, while
                ' assigning the same instance, or Nothing over Nothing, does nothing.
                If (Object.ReferenceEquals(Me.OperationField, value) <> true) Then
                    Me.OperationField = value
                    Me.RaisePropertyChanged("Operation")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PropertyName() As String
            Get
                Return Me.PropertyNameField
            End Get
            Set
                ' Same identity check as Operation, so two distinct instances of the same name
                ' still count as a change.
                If (Object.ReferenceEquals(Me.PropertyNameField, value) <> true) Then
                    Me.PropertyNameField = value
                    Me.RaisePropertyChanged("PropertyName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PropertyValue() As Object
            Get
                Return Me.PropertyValueField
            End Get
            Set
                ' Boxed value types are new objects on each assignment. Setting PropertyValue to 5
                ' and then to 5 again therefore raises PropertyChanged both times, because the two
                ' boxes are different references.
                If (Object.ReferenceEquals(Me.PropertyValueField, value) <> true) Then
                    Me.PropertyValueField = value
                    Me.RaisePropertyChanged("PropertyValue")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by each property setter after the backing field has been updated, so handlers
        ''' read the new value. ExtensionData does not raise it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters can call this without a
        ''' null check.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal changedPropertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(changedPropertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply container for RetrieveSet. It has no KnownType list, so its members must hold exactly
    ''' their declared types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DataSet", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class DataSet
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Stays Nothing when the reply omits the element, so callers should check for Nothing as
        ''' well as for an empty array.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EntitiesField() As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SessionIDField As Long
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Entities() As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData()
            Get
                Return Me.EntitiesField
            End Get
            Set
                ' Identity check only: changing an element inside the existing array, or assigning
                ' an array with equal contents, gives no notification.
                If (Object.ReferenceEquals(Me.EntitiesField, value) <> true) Then
                    Me.EntitiesField = value
                    Me.RaisePropertyChanged("Entities")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SessionID() As Long
            Get
                Return Me.SessionIDField
            End Get
            Set
                ' Long is compared by value here. Setting 0 when the field is already 0 raises
                ' nothing, while changing it from 0 to 42 stores the value and raises the event.
                If (Me.SessionIDField.Equals(value) <> true) Then
                    Me.SessionIDField = value
                    Me.RaisePropertyChanged("SessionID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Each method forwards straight to MyBase.Channel with no local logic. Service faults and
    ''' transport errors therefore reach the caller as exceptions from the channel call itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class DocumentTypeClient
        Inherits System.ServiceModel.ClientBase(Of BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType)
        Implements BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType
        
        ''' <summary>
        ''' Reads the endpoint for the DocumentType contract from application configuration.
        ''' ClientBase throws if the configuration has no matching endpoint or has several.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects one named endpoint element from configuration, which is needed when several
        ''' endpoints exist for the contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes binding and behaviours from the named configuration but replaces its address with
        ''' the given URI string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file at all, because both the binding and the address are
        ''' supplied by the caller.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The first access to Channel opens the underlying channel. If a call fails and faults the
        ''' channel, later calls on this instance fail too, so the client must be aborted and a new
        ''' one created.
        ''' </summary>
        Public Function Create(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData Implements BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Create
            Return MyBase.Channel.Create(data)
        End Function
        
        ''' <summary>
        ''' Returns a fresh deserialized object rather than the instance passed in. Changes made to
        ''' the argument after the call are not reflected in the result.
        ''' </summary>
        Public Function Retrieve(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData Implements BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Retrieve
            Return MyBase.Channel.Retrieve(data)
        End Function
        
        ''' <summary>
        ''' Returns nothing, so success shows only as the absence of an exception.
        ''' </summary>
        Public Sub Update(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) Implements BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Update
            MyBase.Channel.Update(data)
        End Sub
        
        ''' <summary>
        ''' Like Update, a rejected delete surfaces only as an exception thrown by the channel call.
        ''' </summary>
        Public Sub Delete(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) Implements BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Delete
            MyBase.Channel.Delete(data)
        End Sub
        
        ''' <summary>
        ''' The service response supplies the initial state of the returned record. Callers should
        ''' continue with the returned instance, since the argument is left unchanged.
        ''' </summary>
        Public Function OpenNew(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData Implements BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.OpenNew
            Return MyBase.Channel.OpenNew(data)
        End Function
        
        ''' <summary>
        ''' Returns the service's view of the record after validation. Any outcome carried in that
        ''' reply is defined by DocumentTypeData, which is not detailed here.
        ''' </summary>
        Public Function Validate(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData Implements BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Validate
            Return MyBase.Channel.Validate(data)
        End Function
        
        ''' <summary>
        ''' As with the other calls, the reply is a separate object. Later edits should be made on
        ''' it, which keeps any fields the service filled in and any preserved ExtensionData.
        ''' </summary>
        Public Function Save(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData Implements BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.Save
            Return MyBase.Channel.Save(data)
        End Function
        
        ''' <summary>
        ''' Sends criteria rather than a single record. The answer's Entities array may be Nothing
        ''' or empty when nothing matches.
        ''' </summary>
        Public Function RetrieveSet(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.RetrieveCriteria) As BrimeDor.Office.Client.Services.DocumentTypeService.DataSet Implements BrimeDor.Office.Client.Services.DocumentTypeService.DocumentType.RetrieveSet
            Return MyBase.Channel.RetrieveSet(data)
        End Function
    End Class
End Namespace
