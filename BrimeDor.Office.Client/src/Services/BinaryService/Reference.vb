' Defines the data contracts this client serializes for the binary service. There are four
' value-type wrappers (object, string, boolean, Guid and integer payloads; see below) and four
' classes. Each wrapper pairs a typed Value with IsDirty, IsNothing and NoRights flags. The
' classes form a request graph, RetrieveCriteria holding a FilterQuery that holds a QueryProperty
' array, plus a DataSet carrying a BinaryData array and a session number. Every type keeps only
' its own fields and shares no state. Every data member setter stores and raises PropertyChanged
' only when the new value differs from the stored one, so no call order is required. With Option
' Strict On, payloads typed Object must be cast explicitly by callers, for example
' CType(item.Value, String).
Option Strict On
Option Explicit On


Namespace Services.BinaryService
    
    ''' <summary>
    ''' Wire contract whose Value can hold any object. The KnownType list names the types the data
    ''' contract serializer will accept in that Object slot when reading, and each entry is emitted
    ''' with its type information when written; a payload of an unlisted type fails serialization.
    ''' The contract Name and Namespace fix the XML element identity, so changing either stops the
    ''' client matching the service. Because this is a Structure, assignment and ByVal passing copy
    ''' every field, so a setter called on a copy leaves the original untouched.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityObject", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.BinaryData)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.BinaryData())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.DataSet)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityBoolean)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityGuid)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityInteger)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityString)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.FilterQuery)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.QueryProperty)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.QueryProperty())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.RetrieveCriteria)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.WelriVelBaseFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.WSExceptionInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.WSExceptionInfo()))> _
    Public Structure EntityObject
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds any members the data contract serializer read but this type does not declare, so
        ''' they are written back unchanged when the value is serialized again. NonSerialized keeps
        ''' it out of the field-based serialization that SerializableAttribute enables.
        ''' </summary>
        <NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a field-based deserializer accept a stream that lacks this field,
        ''' leaving it at its default of False instead of failing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Typed Object, so the concrete payload type is only known at run time and must be one of
        ''' the known types listed on the structure for the data contract serializer to read it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Object
        
        ''' <summary>
        ''' Unlike the data members below, the setter stores without comparing and never raises
        ''' PropertyChanged, because the serializer assigns it directly during reading.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMember sits on the property rather than the field, so the data contract serializer
        ''' reads through the getter and writes through the setter. Deserialization therefore runs
        ''' the change check below. With no explicit Order, members are emitted alphabetically:
        ''' IsDirty, IsNothing, NoRights, Value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                Return Me.IsDirtyField
            End Get
            Set
                ' Boolean.Equals compares values, so only a real change is stored and announced.
                ' For example, with IsDirty False, setting False does nothing, while setting True
                ' stores True and raises one PropertyChanged for "IsDirty".
                If (Me.IsDirtyField.Equals(value) <> true) Then
                    Me.IsDirtyField = value
                    Me.RaisePropertyChanged("IsDirty")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsNothing() As Boolean
            Get
                Return Me.IsNothingField
            End Get
            Set
                ' Same value check as IsDirty. Repeating the current flag raises no event.
                If (Me.IsNothingField.Equals(value) <> true) Then
                    Me.IsNothingField = value
                    Me.RaisePropertyChanged("IsNothing")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NoRights() As Boolean
            Get
                Return Me.NoRightsField
            End Get
            Set
                ' Same value check. The flag is carried independently of Value, and no setter here
                ' changes one member because of another.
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
                ' ReferenceEquals on an Object field compares identity, not value. Each assignment
                ' of a value type boxes it into a new object, so setting Value = 5 twice raises
                ' PropertyChanged both times. Setting Nothing while the field already holds
                ' Nothing raises nothing.
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The event's handler list lives in a field of this structure. A copy made after
        ''' subscribing carries the same handlers, while a copy made before subscribing has none.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Public here, so any caller can raise a notification for any name, including names that
        ''' are not properties. Passing Me as the Object sender boxes a copy, so handlers see a
        ''' snapshot and cannot change the caller's instance through it.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Same member set and change-notification pattern as EntityObject, but Value is a String. No
    ''' KnownType list is needed because no member is typed Object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityString", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Structure EntityString
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Defaults to Nothing in a new or default-initialized structure, which is distinct from an
        ''' empty string.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As String
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Alphabetical member order on the wire matches EntityObject: IsDirty, IsNothing,
        ''' NoRights, Value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                Return Me.IsDirtyField
            End Get
            Set
                ' Value comparison on Boolean; an unchanged flag raises no event.
                If (Me.IsDirtyField.Equals(value) <> true) Then
                    Me.IsDirtyField = value
                    Me.RaisePropertyChanged("IsDirty")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsNothing() As Boolean
            Get
                Return Me.IsNothingField
            End Get
            Set
                ' An unchanged flag raises no event.
                If (Me.IsNothingField.Equals(value) <> true) Then
                    Me.IsNothingField = value
                    Me.RaisePropertyChanged("IsNothing")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NoRights() As Boolean
            Get
                Return Me.NoRightsField
            End Get
            Set
                ' An unchanged flag raises no event.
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
                ' ReferenceEquals compares string identity, not text. A string with equal text but
                ' a different instance, such as one built at run time by concatenation, counts as
                ' a change and raises PropertyChanged. Assigning "" when the field is Nothing also
                ' counts as a change, because they are different references.
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' As with every structure here, copies made after subscribing share the handler list and
        ''' earlier copies do not.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Public, and the sender is a boxed copy of this structure.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Same shape as the other wrappers, with a Boolean Value. A default instance has Value False,
    ''' which cannot be told apart from an explicit False by Value alone. IsNothing is a separate
    ''' member that nothing here sets automatically.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityBoolean", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Structure EntityBoolean
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Default False. OptionalField leaves it False when a field-based stream omits it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Boolean
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                Return Me.IsDirtyField
            End Get
            Set
                ' Value comparison; only a real change raises an event.
                If (Me.IsDirtyField.Equals(value) <> true) Then
                    Me.IsDirtyField = value
                    Me.RaisePropertyChanged("IsDirty")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsNothing() As Boolean
            Get
                Return Me.IsNothingField
            End Get
            Set
                ' Only a real change raises an event.
                If (Me.IsNothingField.Equals(value) <> true) Then
                    Me.IsNothingField = value
                    Me.RaisePropertyChanged("IsNothing")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NoRights() As Boolean
            Get
                Return Me.NoRightsField
            End Get
            Set
                ' Only a real change raises an event.
                If (Me.NoRightsField.Equals(value) <> true) Then
                    Me.NoRightsField = value
                    Me.RaisePropertyChanged("NoRights")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As Boolean
            Get
                Return Me.ValueField
            End Get
            Set
                ' Boolean.Equals compares values, so unlike EntityObject there is no boxing
                ' effect. Setting True twice raises one event, on the first assignment.
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The sender is a boxed copy, and the method is public to any caller.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Same shape as the other wrappers, with a Guid Value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityGuid", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Structure EntityGuid
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Defaults to Guid.Empty in a new or default structure, and stays so when a field-based
        ''' stream omits it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As System.Guid
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                Return Me.IsDirtyField
            End Get
            Set
                ' Only a real change raises an event.
                If (Me.IsDirtyField.Equals(value) <> true) Then
                    Me.IsDirtyField = value
                    Me.RaisePropertyChanged("IsDirty")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsNothing() As Boolean
            Get
                Return Me.IsNothingField
            End Get
            Set
                ' Only a real change raises an event.
                If (Me.IsNothingField.Equals(value) <> true) Then
                    Me.IsNothingField = value
                    Me.RaisePropertyChanged("IsNothing")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NoRights() As Boolean
            Get
                Return Me.NoRightsField
            End Get
            Set
                ' Only a real change raises an event.
                If (Me.NoRightsField.Equals(value) <> true) Then
                    Me.NoRightsField = value
                    Me.RaisePropertyChanged("NoRights")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As System.Guid
            Get
                Return Me.ValueField
            End Get
            Set
                ' Guid.Equals compares all 16 bytes. A separately parsed Guid with the same value
                ' counts as equal and raises nothing, while any differing byte stores it and
                ' raises "Value".
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Same shape as the other wrappers, with a 32-bit Integer Value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityInteger", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Structure EntityInteger
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Range is -2147483648 to 2147483647. Defaults to 0, which cannot be told apart from an
        ''' explicit 0 by Value alone.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Integer
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                Return Me.IsDirtyField
            End Get
            Set
                ' Only a real change raises an event.
                If (Me.IsDirtyField.Equals(value) <> true) Then
                    Me.IsDirtyField = value
                    Me.RaisePropertyChanged("IsDirty")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsNothing() As Boolean
            Get
                Return Me.IsNothingField
            End Get
            Set
                ' Only a real change raises an event.
                If (Me.IsNothingField.Equals(value) <> true) Then
                    Me.IsNothingField = value
                    Me.RaisePropertyChanged("IsNothing")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NoRights() As Boolean
            Get
                Return Me.NoRightsField
            End Get
            Set
                ' Only a real change raises an event.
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
                ' Integer.Equals compares values. With Value 7, setting 7 does nothing, and
                ' setting 8 stores 8 and raises one "Value" event.
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The sender is a boxed copy, and the method is public to any caller.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' A class, so unlike the wrappers above, assigning or passing it shares one instance and one
    ''' set of handlers. It groups a FilterQuery with an entity name, batch size and session number.
    ''' Members go on the wire alphabetically: BatchSize, EntityName, FilterQuery, SessionId.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RetrieveCriteria", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class RetrieveCriteria
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to 0. No range is checked here, so negative values are stored as given.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BatchSizeField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EntityNameField As String
        
        ''' <summary>
        ''' Holds a reference to a FilterQuery, not a copy, so changes made through another
        ''' reference to the same FilterQuery are visible here.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilterQueryField As FilterQuery
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SessionIdField As Long
        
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
                ' Long.Equals compares values. Only a different number is stored and announced.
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
                ' Identity comparison: an equal-text string from a different instance counts as a
                ' change, while Nothing to Nothing does not.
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
                ' Compares the reference only. Editing the held FilterQuery's Properties raises
                ' that object's own event, not this one.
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
                ' The contract member is spelled SessionId. Because XML names are case-sensitive,
                ' this is a different element name from DataSet's SessionID.
                If (Me.SessionIdField.Equals(value) <> true) Then
                    Me.SessionIdField = value
                    Me.RaisePropertyChanged("SessionId")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, unlike the wrappers' public method, so only this class and derived classes
        ''' can raise the event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries the QueryProperty array that RetrieveCriteria references. Its only data member is
    ''' Properties.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FilterQuery", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class FilterQuery
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to Nothing, which is distinct from an empty array on the wire and in the
        ''' reference check below.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertiesField() As QueryProperty
        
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
                ' Identity check on the array. Replacing an element in place, as in Properties(0)
                ' = other, stores it without any event. Assigning a new array raises "Properties",
                ' even an empty one assigned when the field was Nothing.
                If (Object.ReferenceEquals(Me.PropertiesField, value) <> true) Then
                    Me.PropertiesField = value
                    Me.RaisePropertyChanged("Properties")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected; only this class and derived classes can raise the event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One filter entry with an operation, a property name and an Object value. The KnownType list
    ''' names the types the serializer accepts in PropertyValue. Any other runtime type placed there
    ''' fails serialization.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="QueryProperty", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.BinaryData)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityBoolean)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityGuid)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityInteger)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityObject)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.EntityString)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.FilterQuery)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.QueryProperty())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.DataSet)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.BinaryData())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.WelriVelBaseFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.WSExceptionInfo())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.RetrieveCriteria)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Global.BrimeDor.Office.Client.Services.BinaryService.WSExceptionInfo))>  _
    Public Class QueryProperty
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Free text; nothing here checks it against a set of allowed operations.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OperationField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertyNameField As String
        
        ''' <summary>
        ''' Typed Object, so the concrete type is resolved at run time through the KnownType list
        ''' above.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertyValueField As Object
        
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
                ' Identity comparison on the string; see the note on EntityString.Value.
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
                ' Identity comparison: an equal-text but distinct string still raises
                ' "PropertyName".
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
                ' Identity comparison on Object. Boxed value types are new objects on each
                ' assignment, so setting PropertyValue = 3 twice raises two events.
                If (Object.ReferenceEquals(Me.PropertyValueField, value) <> true) Then
                    Me.PropertyValueField = value
                    Me.RaisePropertyChanged("PropertyValue")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected; only this class and derived classes can raise the event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Pairs an array of BinaryData with a session number. Members go on the wire alphabetically:
    ''' Entities, then SessionID.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DataSet", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class DataSet
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to Nothing, which is distinct from an empty array.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EntitiesField() As BinaryData
        
        ''' <summary>
        ''' The contract member is spelled SessionID, differing only in case from
        ''' RetrieveCriteria.SessionId, so the two serialize under different element names.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SessionIDField As Long
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Entities() As BinaryData()
            Get
                Return Me.EntitiesField
            End Get
            Set
                ' Identity check on the array. Changing an element in place raises nothing, and
                ' only assigning a different array does.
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
                ' Long.Equals compares values; an unchanged session number raises no event.
                If (Me.SessionIDField.Equals(value) <> true) Then
                    Me.SessionIDField = value
                    Me.RaisePropertyChanged("SessionID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected; only this class and derived classes can raise the event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
