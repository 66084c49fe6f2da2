' Defines the serializable data contracts a client uses to exchange typed values and error details
' with a remote document service through DataContractSerializer. Six Entity structures each wrap
' one Value (String, Guid, Boolean, Integer, Date or Object) next to three independent Boolean
' flags. EntityObject's known-type list lets its Object Value carry the other wrappers, the fault
' types, other service types, arrays of several of them, or a DataSet. WelriVelBaseFault carries a
' Message, and EntityFault adds a time, source, user, TermID and an array of WSExceptionInfo
' entries. Every data member setter compares with the stored value and raises PropertyChanged only
' on a change, so a binding sees one notification per real edit. ExtensionData on each type keeps
' members the contract does not declare, so a read-modify-write round trip does not drop them.
Namespace Services.DocumentService
    
    ''' <summary>
    ''' Name and Namespace fix the wire name EntityString in the entities schema namespace, so
    ''' renaming the .NET type leaves the XML unchanged, while changing either argument stops this
    ''' type from matching the elements the service sends. As a Structure, an assignment copies
    ''' every field, including the PropertyChanged handler list, so a change made through one copy
    ''' is not seen by the other copy or by its listeners. DebuggerStepThrough makes the debugger
    ''' step over these accessors instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityString", [Namespace]:="http://www.exactsoftware.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Structure EntityString
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Filled by DataContractSerializer with XML members this contract does not declare, and
        ''' written back out on the next write, so data from a wider contract survives a round trip;
        ''' NonSerialized leaves it out of binary serialization, so that path drops those members.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization of a stream that lacks this field succeed and
        ''' leave it at its default False; the other backing fields carry the same attribute for the
        ''' same reason.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Starts as Nothing on a new instance, and setting Value never updates IsNothing, so the
        ''' two can disagree unless callers set both themselves.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As String
        
        ''' <summary>
        ''' Raised only through RaisePropertyChanged; with no handler attached RaiseEvent does
        ''' nothing, so setter calls the serializer makes while reading cost only the equality
        ''' check.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Serializer hook required by IExtensibleDataObject; unlike the data members, its setter
        ''' stores the value without comparing it and raises no PropertyChanged.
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
        ''' DataMember on the property, not the field, makes DataContractSerializer read and write
        ''' through this getter and setter; with no Order given, members are written in alphabetical
        ''' order: IsDirty, IsNothing, NoRights, Value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                Return Me.IsDirtyField
            End Get
            Set
                ' Boolean.Equals compares by value, so assigning the current value is a no-op:
                ' going from False to True raises one IsDirty notification, and a second True
                ' raises none.
                If (Me.IsDirtyField.Equals(value) <> true) Then
                    Me.IsDirtyField = value
                    ' Raised after the field is written, so a handler reading the sender sees the
                    ' new value.
                    Me.RaisePropertyChanged("IsDirty")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Kept apart from Value: nothing in this structure sets it when Value becomes Nothing or a
        ''' string, so code that reads both must keep them consistent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsNothing() As Boolean
            Get
                Return Me.IsNothingField
            End Get
            Set
                If (Me.IsNothingField.Equals(value) <> true) Then
                    Me.IsNothingField = value
                    Me.RaisePropertyChanged("IsNothing")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Independent flag with the same change-only notification as IsDirty; no other member of
        ''' this structure reads it or consults it before returning Value.
        ''' </summary>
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
        Public Property Value() As String
            Get
                Return Me.ValueField
            End Get
            Set
                ' Strings are compared by reference, not by content: assigning the same instance
                ' again raises nothing, but assigning New String("a"c, 3) while the literal "aaa"
                ' is stored counts as a change and raises Value; assigning Nothing while Nothing
                ' is stored raises nothing.
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Public, so outside code can raise PropertyChanged with any name, including one that is
        ''' not a property here. Me is boxed when passed as sender, so each handler gets a copy of
        ''' the structure as it was at that moment, and writing through that sender changes only the
        ''' copy.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Same shape and rules as EntityString, with a Guid Value; because Guid is a value type, its
    ''' setter compares contents rather than references.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityGuid", [Namespace]:="http://www.exactsoftware.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Structure EntityGuid
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As System.Guid
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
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
                If (Me.NoRightsField.Equals(value) <> true) Then
                    Me.NoRightsField = value
                    Me.RaisePropertyChanged("NoRights")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' DataContractSerializer writes a Guid as its text form and, on reading, parses that text
        ''' and passes the result through the setter below.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As System.Guid
            Get
                Return Me.ValueField
            End Get
            Set
                ' Guid.Equals compares all 16 bytes, so assigning a Guid parsed again from the
                ' same text raises nothing, unlike the reference check EntityString uses for its
                ' strings.
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Boolean wrapper with the same layout; a new instance reads Value False and IsNothing False,
    ''' so in the shown code only what a caller puts in IsNothing tells a missing value from False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityBoolean", [Namespace]:="http://www.exactsoftware.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Structure EntityBoolean
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Boolean
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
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
                ' Value-based compare: going False to True to False raises Value twice, while
                ' assigning True when True is stored raises nothing.
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Integer wrapper with the same layout; a new instance, or a binary stream without ValueField,
    ''' reads Value 0, so 0 and an absent value look alike unless IsNothing is checked.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityInteger", [Namespace]:="http://www.exactsoftware.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Structure EntityInteger
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Integer
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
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
                If (Me.NoRightsField.Equals(value) <> true) Then
                    Me.NoRightsField = value
                    Me.RaisePropertyChanged("NoRights")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an XML int; on reading, text outside the Integer range makes the serializer
        ''' throw instead of storing a wrapped number.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As Integer
            Get
                Return Me.ValueField
            End Get
            Set
                ' Integer.Equals is numeric: setting 5 and then 5 again raises one notification,
                ' and values set by the serializer while reading go through the same check.
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Date wrapper with the same layout and change-only notifications as the other structures.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityDateTime", [Namespace]:="http://www.exactsoftware.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Structure EntityDateTime
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' A new instance, or a binary stream without this field, leaves it at Date.MinValue, which
        ''' reads the same as a stored minimum date unless IsNothing is checked.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Date
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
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
                If (Me.NoRightsField.Equals(value) <> true) Then
                    Me.NoRightsField = value
                    Me.RaisePropertyChanged("NoRights")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As Date
            Get
                Return Me.ValueField
            End Get
            Set
                ' Date.Equals compares Ticks only and ignores Kind, so assigning a Utc value whose
                ' ticks match a stored Local value counts as no change: the stored Kind stays as
                ' it was and no Value notification is raised.
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Value is typed Object, so the serializer writes a type marker with each value and can read
    ''' back only types it knows. Primitives such as String or Integer are built in, and the
    ''' KnownType list adds the wrapper structures, the fault types, the query and document types,
    ''' their arrays and DataSet. A value of any other type makes serialization throw a
    ''' SerializationException, so a new type meant for Value has to be added to this list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityObject", [Namespace]:="http://www.exactsoftware.com/schemas/entities/"),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.WelriVelBaseFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.WSExceptionInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.WSExceptionInfo())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityString)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityBoolean)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Data.DataSet)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.QueryProperty)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.QueryProperty())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.FilterQuery)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.RetrieveCriteria)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityDateTime)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityGuid)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityInteger)),  _
     System.SerializableAttribute()>  _
    Public Structure EntityObject
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' May hold a boxed value type, a reference to a mutable object, or Nothing; copying the
        ''' structure copies the reference, not the object, so two copies of one EntityObject share
        ''' the same DataSet or array.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Object
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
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
                ' The reference check means a value type gets a new box on each assignment:
                ' setting Value to the Integer 5 twice creates two boxes, ReferenceEquals is
                ' False, and Value is raised both times, while setting the same DataSet instance
                ' twice raises once.
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same as the other wrappers: Me is boxed as the sender, so handlers see a copy holding
        ''' the same Value reference.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' This lives in the faults namespace, not the entities one. Members inherited from
    ''' WelriVelBaseFault (Message) are written before the ones declared here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityFault", [Namespace]:="http://www.exactsoftware.com/schemas/faults/"),  _
     System.SerializableAttribute()>  _
    Public Class EntityFault
        Inherits BrimeDor.Office.Client.Services.DocumentService.WelriVelBaseFault
        
        ''' <summary>
        ''' A class rather than a structure, so every variable that holds a fault shares one
        ''' instance and its PropertyChanged handlers stay attached when it is passed around; each
        ''' backing field is OptionalField so binary streams without it still load with defaults.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateTimeField As Date
        
        ''' <summary>
        ''' Nothing when no entries were received or assigned; code that loops over Exceptions has
        ''' to check for Nothing first.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExceptionsField() As BrimeDor.Office.Client.Services.DocumentService.WSExceptionInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TermIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserField As String
        
        ''' <summary>
        ''' EntityFault cannot use RaiseEvent on the PropertyChanged event its base declares, since
        ''' only the declaring class may raise it, so this setter goes through the base's Protected
        ''' RaisePropertyChanged and the sender is this fault instance.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DateTime() As Date
            Get
                Return Me.DateTimeField
            End Get
            Set
                ' Same Ticks-only comparison as EntityDateTime, so a difference only in Kind is
                ' neither stored nor announced.
                If (Me.DateTimeField.Equals(value) <> true) Then
                    Me.DateTimeField = value
                    Me.RaisePropertyChanged("DateTime")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Exceptions() As BrimeDor.Office.Client.Services.DocumentService.WSExceptionInfo()
            Get
                Return Me.ExceptionsField
            End Get
            Set
                ' Compared by array reference: replacing an element inside the current array
                ' changes the fault without any notification; only assigning a different array, or
                ' Nothing, raises Exceptions.
                If (Object.ReferenceEquals(Me.ExceptionsField, value) <> true) Then
                    Me.ExceptionsField = value
                    Me.RaisePropertyChanged("Exceptions")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Source() As String
            Get
                Return Me.SourceField
            End Get
            Set
                ' Source, like User and Message, uses the reference check, so an equal string
                ' built separately still raises a notification.
                If (Object.ReferenceEquals(Me.SourceField, value) <> true) Then
                    Me.SourceField = value
                    Me.RaisePropertyChanged("Source")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TermID() As Integer
            Get
                Return Me.TermIDField
            End Get
            Set
                ' Integer compare by value; each WSExceptionInfo entry has its own TermID, and
                ' nothing here links or checks the two.
                If (Me.TermIDField.Equals(value) <> true) Then
                    Me.TermIDField = value
                    Me.RaisePropertyChanged("TermID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property User() As String
            Get
                Return Me.UserField
            End Get
            Set
                ' Assigning Nothing when Nothing is stored raises nothing, because ReferenceEquals
                ' treats two Nothing references as equal.
                If (Object.ReferenceEquals(Me.UserField, value) <> true) Then
                    Me.UserField = value
                    Me.RaisePropertyChanged("User")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Root of the fault contracts; KnownType(EntityFault) lets the serializer accept an
    ''' EntityFault element where only this base type is declared and read its derived members as
    ''' well, which otherwise fails while deserializing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="WelriVelBaseFault", [Namespace]:="http://www.exactsoftware.com/schemas/faults/"),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityFault)),  _
     System.SerializableAttribute()>  _
    Public Class WelriVelBaseFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized for the same reason as in the structures: unknown XML members are kept
        ''' only across DataContractSerializer round trips.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Message() As String
            Get
                Return Me.MessageField
            End Get
            Set
                ' Reference comparison as in the structures' string members; setting the same
                ' instance again is silent.
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Protected, so derived fault classes can announce their own property changes without
        ''' outside code being able to raise PropertyChanged on a fault.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One entry of EntityFault.Exceptions, in the faults schema namespace; it has no KnownType
    ''' links and no base contract, and its members are written alphabetically: Message, Name,
    ''' PropertyName, TermID.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="WSExceptionInfo", [Namespace]:="http://www.exactsoftware.com/schemas/faults/"),  _
     System.SerializableAttribute()>  _
    Public Class WSExceptionInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps XML members this contract does not declare across a read and write, as in the
        ''' other types.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertyNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TermIDField As Integer
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Message() As String
            Get
                Return Me.MessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PropertyName() As String
            Get
                Return Me.PropertyNameField
            End Get
            Set
                ' Plain text field with the same reference check as the other strings; nothing
                ' here checks it against property names on any type.
                If (Object.ReferenceEquals(Me.PropertyNameField, value) <> true) Then
                    Me.PropertyNameField = value
                    Me.RaisePropertyChanged("PropertyName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TermID() As Integer
            Get
                Return Me.TermIDField
            End Get
            Set
                ' Value compare: the same TermID assigned twice raises only one notification.
                If (Me.TermIDField.Equals(value) <> true) Then
                    Me.TermIDField = value
                    Me.RaisePropertyChanged("TermID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Protected, unlike the structures' Public helper, so only this class or a derived one can
        ''' raise PropertyChanged on an entry.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
