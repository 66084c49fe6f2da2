' Defines the serializable request and response types for a document management service, plus a
' client proxy that calls the service's operations over a channel. A caller fills RetrieveCriteria
' with a session id, an entity name, a batch size and a FilterQuery. That FilterQuery holds an
' array of QueryProperty name, operation and value triples. RetrieveSet sends these criteria and
' receives a DataSet that pairs an array of DocumentManagementData with a session id. The
' single-record operations pass one DocumentManagementData in and, except Update and Delete, get
' one back. Each type keeps unrecognised wire elements in ExtensionData so they survive a round
' trip, and raises PropertyChanged only when a setter sees a different value.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace Services.DocumentService
    
    ''' <summary>
    ''' Criteria for RetrieveSet, which selects a batch of records of one entity within a session
    ''' and narrows them through FilterQuery. The checks in its setters decide when PropertyChanged
    ''' fires, so bound views refresh only on those changes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RetrieveCriteria", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class RetrieveCriteria
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Runtime serialization under SerializableAttribute skips this field, while
        ''' DataContractSerializer reaches the same data through the ExtensionData property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a stream written without this field still deserialize under the
        ''' formatters that SerializableAttribute enables, leaving the default value of zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BatchSizeField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EntityNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilterQueryField As FilterQuery
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SessionIdField As Long
        
        ''' <summary>
        ''' When reading, DataContractSerializer stores elements it does not recognise here, and it
        ''' writes them back out when this object is sent again. Copying the other properties into a
        ''' new instance without this object drops those elements. Browsable(False) hides the
        ''' property from property grids.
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
        Public Property BatchSize() As Long
            Get
                Return Me.BatchSizeField
            End Get
            Set
                ' Long is compared by value, so setting BatchSize from 100 to 100 raises nothing,
                ' while 100 to 200 raises one event.
                If (Me.BatchSizeField.Equals(value) <> true) Then
                    Me.BatchSizeField = value
                    Me.RaisePropertyChanged("BatchSize")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EntityName() As String
            Get
                Return Me.EntityNameField
            End Get
            Set
                ' Strings are compared by reference, not content. Two equal strings held in
                ' different instances still raise an event, while Nothing replaced by Nothing
                ' raises none.
                If (Object.ReferenceEquals(Me.EntityNameField, value) <> true) Then
                    Me.EntityNameField = value
                    Me.RaisePropertyChanged("EntityName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FilterQuery() As FilterQuery
            Get
                Return Me.FilterQueryField
            End Get
            Set
                ' Only replacing the FilterQuery instance raises this event. Changing Properties
                ' on the existing instance raises PropertyChanged on that FilterQuery, not on
                ' these criteria.
                If (Object.ReferenceEquals(Me.FilterQueryField, value) <> true) Then
                    Me.FilterQueryField = value
                    Me.RaisePropertyChanged("FilterQuery")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SessionId() As Long
            Get
                Return Me.SessionIdField
            End Get
            Set
                ' Compared by value like BatchSize; zero is the default when nothing was set or
                ' received.
                If (Me.SessionIdField.Equals(value) <> true) Then
                    Me.SessionIdField = value
                    Me.RaisePropertyChanged("SessionId")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners receive the property name string given to RaisePropertyChanged, which must
        ''' match the property's own name for bindings to react.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters need not check for
        ''' listeners. Protected lets derived classes raise the event for their own properties.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps the list of conditions that RetrieveCriteria carries. How the service combines several
    ''' conditions is not decided here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FilterQuery", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class FilterQuery
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertiesField() As QueryProperty
        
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
        Public Property Properties() As QueryProperty()
            Get
                Return Me.PropertiesField
            End Get
            Set
                ' The array is compared by reference, so assigning a new array raises the event,
                ' but writing an element inside the current array raises nothing.
                If (Object.ReferenceEquals(Me.PropertiesField, value) <> true) Then
                    Me.PropertiesField = value
                    Me.RaisePropertyChanged("Properties")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One filter condition. PropertyValue is declared as Object, so DataContractSerializer can put
    ''' a value on the wire only if its type is one of the KnownType entries listed here or a
    ''' primitive type. Any other runtime type causes serialization to fail when the request is
    ''' sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="QueryProperty", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityInteger)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(DocumentManagementData())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(DataSet)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(QueryProperty())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(FilterQuery)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(RetrieveCriteria)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityObject)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityDateTime)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityBoolean)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityGuid)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityString)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(DocumentManagementData)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(WSExceptionInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(WSExceptionInfo())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(WelriVelBaseFault)),  _
     System.SerializableAttribute()>  _
    Public Class QueryProperty
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OperationField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertyNameField As String
        
        ''' <summary>
        ''' Holds the comparison value as Object, so numbers and dates arrive boxed and callers cast
        ''' them back.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertyValueField As Object
        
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
                ' Compared by reference like the other string properties; the accepted operation
                ' strings are not checked here.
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
                ' Reference comparison on Object boxes value types afresh. Assigning the Long 5
                ' twice therefore gives two different boxes and raises PropertyChanged both times.
                If (Object.ReferenceEquals(Me.PropertyValueField, value) <> true) Then
                    Me.PropertyValueField = value
                    Me.RaisePropertyChanged("PropertyValue")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Result of RetrieveSet. No System.Data import appears, so within this namespace DataSet names
    ''' this contract type.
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
        ''' One element per returned record. The array may be Nothing when the response omits the
        ''' member, so check before looping.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EntitiesField() As DocumentManagementData
        
        ''' <summary>
        ''' The property is spelled SessionID here and SessionId on RetrieveCriteria, and each
        ''' spelling becomes the member name on the wire, since DataMember has no Name set.
        ''' </summary>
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
        Public Property Entities() As DocumentManagementData()
            Get
                Return Me.EntitiesField
            End Get
            Set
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
                ' Value comparison, as for the Long properties of RetrieveCriteria.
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
    ''' Proxy over ClientBase: each method forwards to the channel for the DocumentManagement
    ''' contract and returns the service's reply unchanged. Service faults and transport failures
    ''' reach the caller as exceptions from these calls. The client must be closed or aborted when
    ''' it is no longer needed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class DocumentManagementClient
        Inherits System.ServiceModel.ClientBase(Of DocumentManagement)
        Implements DocumentManagement
        
        ''' <summary>
        ''' Uses the endpoint for this contract from the application configuration.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks a named endpoint from the configuration, useful when several are defined for this
        ''' contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes binding and behaviours from the named configuration entry, but sends to the given
        ''' address instead of the configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file, because the binding and address are supplied in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Sends a record and returns the service's version of it, which may carry values filled in
        ''' by the service.
        ''' </summary>
        Public Function Create(ByVal data As DocumentManagementData) As DocumentManagementData Implements DocumentManagement.Create
            Return MyBase.Channel.Create(data)
        End Function
        
        ''' <summary>
        ''' The argument serves as the key for the lookup, and the returned object is a separate
        ''' deserialized copy, not the argument.
        ''' </summary>
        Public Function Retrieve(ByVal data As DocumentManagementData) As DocumentManagementData Implements DocumentManagement.Retrieve
            Return MyBase.Channel.Retrieve(data)
        End Function
        
        ''' <summary>
        ''' Returns nothing, so whatever the service changes is not reflected locally; call Retrieve
        ''' afterwards to see the stored state.
        ''' </summary>
        Public Sub Update(ByVal data As DocumentManagementData) Implements DocumentManagement.Update
            MyBase.Channel.Update(data)
        End Sub
        
        ''' <summary>
        ''' Returns nothing; failure is reported only through an exception.
        ''' </summary>
        Public Sub Delete(ByVal data As DocumentManagementData) Implements DocumentManagement.Delete
            MyBase.Channel.Delete(data)
        End Sub
        
        ''' <summary>
        ''' Returns the record that comes back from the service, and the caller should keep that
        ''' record rather than the argument.
        ''' </summary>
        Public Function OpenNew(ByVal data As DocumentManagementData) As DocumentManagementData Implements DocumentManagement.OpenNew
            Return MyBase.Channel.OpenNew(data)
        End Function
        
        ''' <summary>
        ''' The returned record carries the service's validation outcome, and the argument is left
        ''' unchanged.
        ''' </summary>
        Public Function Validate(ByVal data As DocumentManagementData) As DocumentManagementData Implements DocumentManagement.Validate
            Return MyBase.Channel.Validate(data)
        End Function
        
        ''' <summary>
        ''' Returns the record as the service stored it, so callers should replace their copy with
        ''' the result.
        ''' </summary>
        Public Function Save(ByVal data As DocumentManagementData) As DocumentManagementData Implements DocumentManagement.Save
            Return MyBase.Channel.Save(data)
        End Function
        
        ''' <summary>
        ''' Sends the whole criteria graph, including every QueryProperty value, and returns one
        ''' batch in a DataSet whose SessionID the caller can pass on the next request.
        ''' </summary>
        Public Function RetrieveSet(ByVal data As RetrieveCriteria) As DataSet Implements DocumentManagement.RetrieveSet
            Return MyBase.Channel.RetrieveSet(data)
        End Function
    End Class
End Namespace
