' Client-side data contracts and a service proxy: one namespace lists and retrieves metadata
' entities, and the other holds wrapped string, integer and object values with filter and
' retrieval criteria. Every type keeps private backing fields behind public properties. Each
' setter stores a new value only when it differs from the old one, then raises PropertyChanged
' through that type's RaisePropertyChanged helper, so bound views see each real change once. Each
' type also keeps an ExtensionData slot, so members the local contract does not declare survive a
' read-modify-write round trip. entitiesClient passes its two calls straight to the channel of its
' ClientBase.
Option Strict On
Option Explicit On


Namespace Services.MetadataService
    
    ''' <summary>
    ''' The Name and Namespace in this attribute are what the serializer matches on the wire.
    ''' Renaming the Visual Basic class leaves the message format unchanged, but editing these
    ''' strings stops incoming data from binding to this type.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="MetadataOperation", [Namespace]:="http://www.mimelor.com/schemas/metadata/entities/"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class MetadataOperation
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps the extension data out of binary serialization under the
        ''' Serializable attribute. The data contract serializer fills it only when an incoming
        ''' message carries elements this class does not declare.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept a stream in which this field is absent.
        ''' The field is then left at its default: Nothing for the strings and 0 for the two Integer
        ''' fields.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContextField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FunctionPointField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LevelField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' Browsable(false) hides it from property grids and designers. The setter has no
        ''' comparison and raises no event, so the serializer can restore unknown data without
        ''' notifying listeners.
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
        Public Property Context() As String
            Get
                Return Me.ContextField
            End Get
            Set
                ' The comparison is by reference, not by string equality. If Context holds "A" and
                ' a freshly built String "A" is assigned, the new instance is stored and "Context"
                ' is raised. Assigning Nothing over Nothing raises nothing.
                If (Object.ReferenceEquals(Me.ContextField, value) <> true) Then
                    Me.ContextField = value
                    Me.RaisePropertyChanged("Context")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FunctionPoint() As Integer
            Get
                Return Me.FunctionPointField
            End Get
            Set
                ' Integer.Equals compares values. Setting FunctionPoint to 3 when it already holds
                ' 3 skips both the store and the event; going from 3 to 4 does both.
                If (Me.FunctionPointField.Equals(value) <> true) Then
                    Me.FunctionPointField = value
                    Me.RaisePropertyChanged("FunctionPoint")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Level() As Integer
            Get
                Return Me.LevelField
            End Get
            Set
                ' This is the same value comparison as FunctionPoint. A Level of 0 is the default
                ' after construction, so assigning 0 to a new instance raises nothing.
                If (Me.LevelField.Equals(value) <> true) Then
                    Me.LevelField = value
                    Me.RaisePropertyChanged("Level")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' This is the same reference check as Context, so the event can fire even when the
                ' visible text is unchanged.
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Setters call this only after the backing field already holds the new value, so a handler
        ''' that reads the property back sees the update. The name passed must match the property
        ''' name for bindings to refresh the right member.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden delegate field Visual Basic creates for the
            ' PropertyChanged event. Copying it to a local first means a handler removed on
            ' another thread between the test and the call cannot leave a null delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<summary>
    '''Defines an available metadata entity
    '''</summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="DefinedEntity", [Namespace]:="http://www.mimelor.com/schemas/metadata/entities/"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class DefinedEntity
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This is the same round-trip slot as in MetadataOperation. It is not compared or reported
        ''' by change notification, so data kept here never marks the object as changed.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Both members of this contract are strings. Either may stay Nothing if the message omits
        ''' it or a binary stream lacks it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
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
        Public Property Description() As String
            Get
                Return Me.DescriptionField
            End Get
            Set
                ' Reference comparison means assigning the same String instance again is ignored.
                ' A different instance with identical text is stored and raises "Description".
                If (Object.ReferenceEquals(Me.DescriptionField, value) <> true) Then
                    Me.DescriptionField = value
                    Me.RaisePropertyChanged("Description")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' Name follows the same rule as Description. Listeners keyed on "Name" receive it
                ' whenever a new String object arrives.
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This helper is Protected, so code outside the class cannot raise notifications on a
        ''' DefinedEntity. Only the setters above do.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' The proxy gets its transport, address and serialization from System.ServiceModel.ClientBase.
    ''' Each operation here is a single forwarding call, so connection failures and service faults
    ''' surface directly from Retrieve and DefinedEntities.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class entitiesClient
        Inherits System.ServiceModel.ClientBase(Of MetadataService.entities)
        Implements MetadataService.entities
        
        ''' <summary>
        ''' Binding and address come from the application configuration entry for the entities
        ''' contract.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' endpointConfigurationName selects one named client endpoint from configuration. This is
        ''' needed when several endpoints are configured for the same contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The configured binding and behaviours are kept, while the string remoteAddress replaces
        ''' the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' This works like the string overload, but takes a ready EndpointAddress, which can also
        ''' carry identity and headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The endpoint is built entirely in code from the given binding and address, with no
        ''' configuration entry involved.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The entity name is passed unchanged, and the service's MetadataEntity is returned as
        ''' deserialized. No caching or validation happens here, so each call is a round trip.
        ''' </summary>
        Public Function Retrieve(ByVal entity As String) As MetadataService.MetadataEntity Implements MetadataService.entities.Retrieve
            Return MyBase.Channel.Retrieve(entity)
        End Function
        
        Public Function DefinedEntities() As MetadataService.DefinedEntity() Implements MetadataService.entities.DefinedEntities
            ' The array is returned exactly as the channel produced it. Each DefinedEntity element
            ' raises its own PropertyChanged when edited, but the array itself reports nothing.
            Return MyBase.Channel.DefinedEntities
        End Function
    End Class
End Namespace

Namespace Services.ProfileService
    
    ''' <summary>
    ''' All four members are wrapper structures rather than raw values. Each carries its own
    ''' IsDirty, IsNothing and NoRights flags next to the value.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ProfileData", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class ProfileData
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' As a structure field this can never be Nothing. An unset one holds all flags False and a
        ''' Value of Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As ProfileService.EntityString
        
        ''' <summary>
        ''' Like the other wrapper fields, it is copied on every read and write. Its Value defaults
        ''' to 0 until set.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SettingGroupField As ProfileService.EntityInteger
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TypeField As ProfileService.EntityInteger
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As ProfileService.EntityObject
        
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
        Public Property Name() As ProfileService.EntityString
            Get
                Return Me.NameField
            End Get
            Set
                ' Equals on a structure compares its fields one by one, so assigning a copy whose
                ' fields all match raises nothing. Because the getter returns a copy, changing one
                ' flag means reading Name, altering the local copy and assigning it back through
                ' this setter.
                If (Me.NameField.Equals(value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SettingGroup() As ProfileService.EntityInteger
            Get
                Return Me.SettingGroupField
            End Get
            Set
                ' For example, if SettingGroup holds Value 2 with IsDirty False, assigning a copy
                ' with Value 2 and IsDirty True counts as different. The new copy is stored and
                ' "SettingGroup" is raised.
                If (Me.SettingGroupField.Equals(value) <> true) Then
                    Me.SettingGroupField = value
                    Me.RaisePropertyChanged("SettingGroup")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Type() As ProfileService.EntityInteger
            Get
                Return Me.TypeField
            End Get
            Set
                ' This is the same field-by-field test. Changing only the Value inside a local
                ' copy has no effect on this object until the copy is assigned back here.
                If (Me.TypeField.Equals(value) <> true) Then
                    Me.TypeField = value
                    Me.RaisePropertyChanged("Type")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As ProfileService.EntityObject
            Get
                Return Me.ValueField
            End Get
            Set
                ' For the Object field inside EntityObject, the comparison calls that object's own
                ' Equals. Two separate boxed Integers holding 5 therefore count as equal, and no
                ' event is raised.
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<summary>
    '''Represents an entity String value
    '''</summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="EntityString", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Structure EntityString
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Being a structure, every assignment copies this slot along with the flags and value.
        ''' Each copy keeps its own reference to the same ExtensionDataObject.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' IsDirty, IsNothing and NoRights are independent flags with no link between them. Setting
        ''' Value does not set IsDirty or clear IsNothing, and callers must keep them consistent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        '''<summary>
        ''' Indicates if a modification of the value needs to be persisted.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                Return Me.IsDirtyField
            End Get
            Set
                ' This flag changes and raises "IsDirty" only on a real transition, for example
                ' False to True. Setting True twice raises once.
                If (Me.IsDirtyField.Equals(value) <> true) Then
                    Me.IsDirtyField = value
                    Me.RaisePropertyChanged("IsDirty")
                End If
            End Set
        End Property
        
        '''<summary>
        ''' Indicates if there is no value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsNothing() As Boolean
            Get
                Return Me.IsNothingField
            End Get
            Set
                ' A Value that is Nothing and an IsNothing flag set to True are stored separately.
                ' Neither setter updates the other.
                If (Me.IsNothingField.Equals(value) <> true) Then
                    Me.IsNothingField = value
                    Me.RaisePropertyChanged("IsNothing")
                End If
            End Set
        End Property
        
        '''<summary>
        ''' Indicates if the user does not have read rights on the value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NoRights() As Boolean
            Get
                Return Me.NoRightsField
            End Get
            Set
                ' NoRights changes only through this setter or deserialization. Nothing here
                ' clears Value when it is True.
                If (Me.NoRightsField.Equals(value) <> true) Then
                    Me.NoRightsField = value
                    Me.RaisePropertyChanged("NoRights")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.ValueField
            End Get
            Set
                ' This is a reference check on the string. Reassigning the instance already held
                ' is ignored, and any other instance, even with equal text, raises "Value".
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' It is Public rather than Protected because a Visual Basic structure cannot declare
        ''' Protected members. As a result, outside code can raise PropertyChanged with any name.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Me in a structure is boxed when passed as the Object sender. Handlers receive a
                ' copy, and changes they make through sender do not reach the original.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Structure
    
    '''<summary>
    '''Represents an entity Int32 value
    '''</summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="EntityInteger", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Structure EntityInteger
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' An unset Value reads as 0, the same as a stored 0. Only the IsNothing flag tells the two
        ''' apart.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Integer
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        '''<summary>
        ''' Indicates if a modification of the value needs to be persisted.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                Return Me.IsDirtyField
            End Get
            Set
                ' This is the same transition-only rule as the other flags. Copies made before the
                ' change keep the old flag.
                If (Me.IsDirtyField.Equals(value) <> true) Then
                    Me.IsDirtyField = value
                    Me.RaisePropertyChanged("IsDirty")
                End If
            End Set
        End Property
        
        '''<summary>
        ''' Indicates if there is no value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsNothing() As Boolean
            Get
                Return Me.IsNothingField
            End Get
            Set
                ' Setting IsNothing does not reset Value. A structure may hold IsNothing True
                ' alongside a leftover number.
                If (Me.IsNothingField.Equals(value) <> true) Then
                    Me.IsNothingField = value
                    Me.RaisePropertyChanged("IsNothing")
                End If
            End Set
        End Property
        
        '''<summary>
        ''' Indicates if the user does not have read rights on the value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NoRights() As Boolean
            Get
                Return Me.NoRightsField
            End Get
            Set
                If (Me.NoRightsField.Equals(value) <> true) Then
                    Me.NoRightsField = value
                    Me.RaisePropertyChanged("NoRights")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As Integer
            Get
                Return Me.ValueField
            End Get
            Set
                ' Integer.Equals compares values. Setting 7 over 7 raises nothing, and 7 to 8
                ' raises "Value" once.
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is Public for the same reason as in EntityString, so any holder of the structure
        ''' can raise notifications on it.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' The sender is a boxed copy taken at this moment, so it already shows the new
                ' field value.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Structure
    
    '''<summary>
    '''Represents an entity object value
    '''</summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="EntityObject", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.Serializable(),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.System.Data.DataSet)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(WSExceptionInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(WSExceptionInfo())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(WelriVelBaseFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ProfileData())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityInteger)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(QueryProperty())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(FilterQuery)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(RetrieveCriteria)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(QueryProperty)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityString)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ProfileData)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Structure EntityObject
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Because this field is typed Object, the serializer writes the runtime type of whatever
        ''' it holds. The KnownType list on this structure, such as DataSet, the wrapper structures
        ''' and ProfileData arrays, names the types it will accept here.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Object
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        '''<summary>
        ''' Indicates if a modification of the value needs to be persisted.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                Return Me.IsDirtyField
            End Get
            Set
                ' IsDirty is reported only on a change. Copying the structure into
                ' ProfileData.Value with a different flag raises there too, because the copies
                ' differ.
                If (Me.IsDirtyField.Equals(value) <> true) Then
                    Me.IsDirtyField = value
                    Me.RaisePropertyChanged("IsDirty")
                End If
            End Set
        End Property
        
        '''<summary>
        ''' Indicates if there is no value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsNothing() As Boolean
            Get
                Return Me.IsNothingField
            End Get
            Set
                ' IsNothing and a Nothing Value are tracked separately. Assigning Nothing to Value
                ' leaves IsNothing as it was.
                If (Me.IsNothingField.Equals(value) <> true) Then
                    Me.IsNothingField = value
                    Me.RaisePropertyChanged("IsNothing")
                End If
            End Set
        End Property
        
        '''<summary>
        ''' Indicates if the user does not have read rights on the value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NoRights() As Boolean
            Get
                Return Me.NoRightsField
            End Get
            Set
                ' NoRights raises only when it flips. Deserialized values set it directly through
                ' the field, without any event.
                If (Me.NoRightsField.Equals(value) <> true) Then
                    Me.NoRightsField = value
                    Me.RaisePropertyChanged("NoRights")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As Object
            Get
                Return Me.ValueField
            End Get
            Set
                ' ReferenceEquals on boxed values compares the boxes, not their contents.
                ' Assigning the Integer 5 twice creates two boxes, so both assignments store and
                ' raise "Value".
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This helper is Public because the type is a structure, as in the other wrappers. Any
        ''' code holding the value can raise notifications on it.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers get a boxed snapshot of this structure as sender. Later setters on the
                ' original are not seen through that reference.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Structure
    
    '''<summary>
    '''Criteria for retrieving entity data
    '''</summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="RetrieveCriteria", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class RetrieveCriteria
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' No range check is applied, so zero and negative sizes are stored as given. The default
        ''' after construction is 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BatchSizeField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EntityNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilterQueryField As ProfileService.FilterQuery
        
        ''' <summary>
        ''' This is a Long compared by value, so it raises only when the number actually changes. It
        ''' defaults to 0 until set.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SessionIdField As Long
        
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
                ' Long.Equals compares values. For example, a BatchSize of 100 set again to 100
                ' raises nothing, while 100 to 50 raises "BatchSize".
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
                ' EntityName uses a reference check like the other strings. An equal text in a new
                ' instance still counts as a change.
                If (Object.ReferenceEquals(Me.EntityNameField, value) <> true) Then
                    Me.EntityNameField = value
                    Me.RaisePropertyChanged("EntityName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FilterQuery() As ProfileService.FilterQuery
            Get
                Return Me.FilterQueryField
            End Get
            Set
                ' Only swapping in a different FilterQuery object raises "FilterQuery" here.
                ' Editing the assigned one, for example its Properties, raises on that FilterQuery
                ' instead.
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
                ' The same value comparison as BatchSize applies. SessionId 0 is both the default
                ' and a storable value.
                If (Me.SessionIdField.Equals(value) <> true) Then
                    Me.SessionIdField = value
                    Me.RaisePropertyChanged("SessionId")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<summary>
    '''Query on the properties
    '''</summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="FilterQuery", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class FilterQuery
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The array may be Nothing or empty. No validation is applied to its elements.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertiesField() As ProfileService.QueryProperty
        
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
        Public Property Properties() As ProfileService.QueryProperty()
            Get
                Return Me.PropertiesField
            End Get
            Set
                ' The check is on the array reference. Replacing one element inside the existing
                ' array raises nothing, while assigning a new array with identical contents raises
                ' "Properties".
                If (Object.ReferenceEquals(Me.PropertiesField, value) <> true) Then
                    Me.PropertiesField = value
                    Me.RaisePropertyChanged("Properties")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<summary>
    '''Property filter
    '''</summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="QueryProperty", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.Serializable(),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(WSExceptionInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(WSExceptionInfo())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(WelriVelBaseFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ProfileData())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.System.Data.DataSet)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(QueryProperty())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(FilterQuery)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(RetrieveCriteria)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityObject)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityInteger)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityString)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ProfileData)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class QueryProperty
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Operation is kept as free text. No check limits which operator strings are accepted.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OperationField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertyNameField As String
        
        ''' <summary>
        ''' This value is typed Object, so its runtime type must be one of the KnownType entries on
        ''' QueryProperty, or otherwise known to the serializer, to travel over the wire.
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
        
        '''<summary>
        ''' Operator
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Operation() As String
            Get
                Return Me.OperationField
            End Get
            Set
                ' This is a reference comparison. Re-entering the same operator text as a new
                ' String still raises "Operation".
                If (Object.ReferenceEquals(Me.OperationField, value) <> true) Then
                    Me.OperationField = value
                    Me.RaisePropertyChanged("Operation")
                End If
            End Set
        End Property
        
        '''<summary>
        ''' Property to filter on
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PropertyName() As String
            Get
                Return Me.PropertyNameField
            End Get
            Set
                ' PropertyName is stored without checking that it names a real member. The same
                ' reference rule applies.
                If (Object.ReferenceEquals(Me.PropertyNameField, value) <> true) Then
                    Me.PropertyNameField = value
                    Me.RaisePropertyChanged("PropertyName")
                End If
            End Set
        End Property
        
        '''<summary>
        ''' Value to use for the filter
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PropertyValue() As Object
            Get
                Return Me.PropertyValueField
            End Get
            Set
                ' As with EntityObject.Value, boxed values are new objects on each assignment.
                ' Setting the Integer 10 twice raises "PropertyValue" both times.
                If (Object.ReferenceEquals(Me.PropertyValueField, value) <> true) Then
                    Me.PropertyValueField = value
                    Me.RaisePropertyChanged("PropertyValue")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' This is raised only after the field holds the new value. The sender is this same
                ' QueryProperty instance, since it is a class.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
