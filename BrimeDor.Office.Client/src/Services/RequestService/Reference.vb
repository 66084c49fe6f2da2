' Holds the data types the request service exchanges: six structures that each wrap one value of a
' fixed kind (String, Guid, Integer, Double, Date, Boolean) with the flags IsDirty, IsNothing and
' NoRights, and a fault base class whose EntityFault subclass carries an array of WSExceptionInfo
' entries. Each data member is a property over a private field. Its setter stores a value only
' when it differs from the old one and then calls RaisePropertyChanged, which passes the property
' name to the PropertyChanged handlers. The data contract serializer uses the properties and
' binary formatting uses the fields, so a property and its field must change together.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace Services.RequestService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityString", [Namespace]:="http://www.vendor.example/schemas/entities/")>  _
    Partial Public Structure EntityString
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' A structure is copied on every assignment, property read and ByVal pass, and the copy
        ''' carries the flags, the value and the subscriber list as they stood. Later changes or
        ''' subscriptions on one copy never reach another. The contract name and namespace must
        ''' match the service schema, or the serializer cannot match the service's elements to this
        ''' type.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a binary-formatted stream that lacks this field still load, leaving
        ''' the field at its default (False, Nothing, 0).
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        ''' <summary>
        ''' This flag is stored apart from ValueField and never derived from it. A Value of Nothing
        ''' can sit beside IsNothing False, and IsNothing True can sit beside text. Code that needs
        ''' to know whether a value is absent must decide which of the two it trusts and keep them
        ''' consistent itself.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        ''' <summary>
        ''' Like the other flags, NoRights is only stored, raised on change and serialized. Nothing
        ''' in this structure reads it, so Value stays readable and writable whatever the flag
        ''' holds.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Nothing in a new or default instance. It stays Nothing when an incoming message has no
        ''' Value element, because the member is not marked as required.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As String
        
        ''' <summary>
        ''' On read, the data contract serializer puts members it does not recognise here, and on
        ''' write it emits them again. A value read from the service and sent back therefore keeps
        ''' them, while replacing or clearing this drops them. The backing field is NonSerialized,
        ''' so a binary-formatted copy loses them.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Returns the reference itself, not a copy. A copy of this structure holds the
                ' same ExtensionDataObject reference as the original, so both copies share one
                ' captured set of unknown elements.
                Return Me.extensionDataField
            End Get
            Set
                ' Unlike the data members, this setter has no change test and raises no
                ' PropertyChanged event, so handlers never see an assignment here.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Data members without an Order are written alphabetically by property name: IsDirty,
        ''' IsNothing, NoRights, Value. Renaming one changes both its element name and its position,
        ''' and the message no longer matches the service contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                ' Getters only read the field and raise nothing, so a PropertyChanged handler can
                ' read any property of the sender without setting off another event.
                Return Me.IsDirtyField
            End Get
            Set
                ' Each setter raises PropertyChanged only when the stored value changes, so
                ' assigning the current value is silent. No setter touches another member: setting
                ' Value leaves IsDirty, IsNothing and NoRights as they were.
                If (Me.IsDirtyField.Equals(value) <> True) Then
                    ' The field is written before the event is raised, so the sender that a
                    ' handler receives already holds the new value. Raising first would hand
                    ' handlers the old one.
                    Me.IsDirtyField = value
                    ' The string must equal the property name exactly, since handlers match
                    ' PropertyChangedEventArgs.PropertyName against it. A misspelling still
                    ' compiles, but handlers filtering on IsDirty would never fire.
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
                ' Worked case: with IsNothingField False, setting True makes Equals return False.
                ' The test False <> True then holds, and the field changes with one IsNothing
                ' event. Setting True again makes Equals return True, the test fails, and nothing
                ' happens.
                If (Me.IsNothingField.Equals(value) <> True) Then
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
                If (Me.NoRightsField.Equals(value) <> True) Then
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
                ' This compares references, not text. A different String instance holding the same
                ' text still replaces the field and raises the event, but Nothing over Nothing
                ' does not.
                If (Object.ReferenceEquals(Me.ValueField, value) <> True) Then
                    ' Example: assigning the same String variable twice raises Value once, because
                    ' both assignments carry one reference. Text built anew, by concatenation or
                    ' by reading a message, raises again even when the characters match.
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' VB keeps the handlers for this event in a hidden delegate field named
        ''' PropertyChangedEvent. AddHandler and RemoveHandler combine into and remove from that
        ''' field, and RaisePropertyChanged reads the field directly instead of using RaiseEvent.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The sender is Me, which for a structure is boxed into a new copy on each call. A handler
        ''' that casts the sender and changes it changes that box, not the caller's value.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The handler list is read into a local once, so a handler removed on another thread
            ' between the test and the call cannot leave a null delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Not applies to the whole Is test, because comparison binds tighter than Not in VB,
            ' so this reads as "the list is not Nothing". The list is Nothing when no handler was
            ' added or all were removed, and then a property change only stores the field.
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run one after another in the order they were added. If one throws, the
                ' later ones do not run, and the exception leaves the setter after the field has
                ' already changed. The arguments carry only the name, not the old or new value, so
                ' a handler reads the value from the sender.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Structure
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityGuid", [Namespace]:="http://www.vendor.example/schemas/entities/")>  _
    Partial Public Structure EntityGuid
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same layout and rules as EntityString, with a Guid value. A default instance has every
        ''' flag False and the default Guid as Value.
        ''' </summary>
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
                ' The flag setters match EntityString exactly. Across these structures only the
                ' Value setter differs, and only in how it compares the old and new values.
                If (Me.IsDirtyField.Equals(value) <> True) Then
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
                If (Me.IsNothingField.Equals(value) <> True) Then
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
                If (Me.NoRightsField.Equals(value) <> True) Then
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
                ' Guid.Equals compares content, so only a different identifier raises the event.
                If (Me.ValueField.Equals(value) <> True) Then
                    ' Example: with an identifier stored, assigning a separately parsed Guid with
                    ' the same text raises nothing. The same case in EntityString.Value, with two
                    ' String instances, would raise.
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaisePropertyChanged is Public on every structure here. Any code holding a value can
            ' raise PropertyChanged with any name, including one that names no property, without
            ' changing a field.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Structure
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityInteger", [Namespace]:="http://www.vendor.example/schemas/entities/")>  _
    Partial Public Structure EntityInteger
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same layout and rules as EntityString. A new or default instance reads Value as 0 with
        ''' every flag False, so Value alone cannot tell an unset number from a stored 0.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' A 32-bit signed value, from -2,147,483,648 to 2,147,483,647. With Option Strict On,
        ''' assigning a Long or Double needs an explicit conversion such as CInt, which throws
        ''' OverflowException for an out-of-range value before this setter runs.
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
                If (Me.IsDirtyField.Equals(value) <> True) Then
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
                If (Me.IsNothingField.Equals(value) <> True) Then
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
                If (Me.NoRightsField.Equals(value) <> True) Then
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
                ' Example: with 5 stored, setting 5 makes Equals True and nothing happens. Setting
                ' 7 stores 7 and raises Value once. Setting 0 afterwards raises again and leaves a
                ' value that reads like the default.
                If (Me.ValueField.Equals(value) <> True) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same pattern as EntityString.RaisePropertyChanged. The boxed sender is a snapshot of
        ''' this structure taken at the moment of the call.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Structure
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityDouble", [Namespace]:="http://www.vendor.example/schemas/entities/")>  _
    Partial Public Structure EntityDouble
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same layout and rules as EntityString, with a Double value.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Can hold NaN and the infinities; nothing here rejects them. The data contract serializer
        ''' writes them as the XML values NaN, INF and -INF.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Double
        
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
                If (Me.IsDirtyField.Equals(value) <> True) Then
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
                If (Me.IsNothingField.Equals(value) <> True) Then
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
                If (Me.NoRightsField.Equals(value) <> True) Then
                    Me.NoRightsField = value
                    Me.RaisePropertyChanged("NoRights")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.ValueField
            End Get
            Set
                ' Double.Equals treats NaN as equal to NaN, so assigning NaN over NaN raises
                ' nothing. It also treats 0.0 and -0.0 as equal, so assigning -0.0 over a stored
                ' 0.0 keeps 0.0 and raises nothing.
                If (Me.ValueField.Equals(value) <> True) Then
                    ' Example: with 1.5 stored, assigning 1.5 raises nothing. Assigning 1.50000001
                    ' stores it and raises Value, since Equals is exact and applies no tolerance.
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Structure
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityDateTime", [Namespace]:="http://www.vendor.example/schemas/entities/")>  _
    Partial Public Structure EntityDateTime
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same layout and rules as EntityString, with a Date value whose default is the earliest
        ''' Date.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' The value keeps its Kind. When writing, the data contract serializer marks a Utc value
        ''' with Z, a Local value with its offset, and an Unspecified value with neither. The Kind
        ''' set before sending therefore decides how the time is read at the other end.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Date
        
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
                If (Me.IsDirtyField.Equals(value) <> True) Then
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
                If (Me.IsNothingField.Equals(value) <> True) Then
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
                If (Me.NoRightsField.Equals(value) <> True) Then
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
                ' Date.Equals compares ticks only and ignores Kind. A Utc value with the same
                ' ticks as a stored Local value does not replace it, so the stored Kind stays
                ' Local and no event is raised.
                If (Me.ValueField.Equals(value) <> True) Then
                    ' Example: with 09:00 Local stored, assigning 09:00 Utc changes nothing.
                    ' Assigning 09:01 Utc stores the new ticks and Kind Utc together and raises
                    ' Value.
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Structure
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityBoolean", [Namespace]:="http://www.vendor.example/schemas/entities/")>  _
    Partial Public Structure EntityBoolean
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same layout and rules as EntityString. A default instance stores False, which reads the
        ''' same as an explicit False unless the flags are consulted.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Holds only True or False. Absence can be recorded only through the separate IsNothing
        ''' flag.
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
                If (Me.IsDirtyField.Equals(value) <> True) Then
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
                If (Me.IsNothingField.Equals(value) <> True) Then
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
                If (Me.NoRightsField.Equals(value) <> True) Then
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
                ' With only two values, every assignment that passes this test flips the field:
                ' False to True or True to False raises Value, and any repeated assignment is
                ' silent.
                If (Me.ValueField.Equals(value) <> True) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Structure
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BrimeDor.Office.Client.Services.RequestService.EntityFault)),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="WelriVelBaseFault", [Namespace]:="http://www.vendor.example/schemas/faults/")>  _
    Partial Public Class WelriVelBaseFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' KnownType lets the serializer accept an EntityFault wherever this base type is declared;
        ''' without it such a fault fails to deserialize. EntityFault inherits this extension data
        ''' and the event.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        ''' <summary>
        ''' EntityFault inherits this property and its field. Unrecognised elements at both the base
        ''' level and the derived level are therefore held in one ExtensionDataObject.
        ''' </summary>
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
                ' Reference comparison, as in EntityString.Value: equal text in a new String
                ' instance still raises the event.
                If (Object.ReferenceEquals(Me.MessageField, value) <> True) Then
                    ' Example: assigning the same String twice raises Message once. Assigning
                    ' Nothing over stored text raises Message and leaves the property Nothing.
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that EntityFault setters raise through the base. Here the sender is the
        ''' object itself, not a copy.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' EntityFault declares no event of its own. Its setters reach the handlers added to
            ' this base event only through this method.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityFault", [Namespace]:="http://www.vendor.example/schemas/faults/")>  _
    Partial Public Class EntityFault
        Inherits BrimeDor.Office.Client.Services.RequestService.WelriVelBaseFault
        
        ''' <summary>
        ''' The base member Message is written first, then these in alphabetical order: DateTime,
        ''' Exceptions, Source, TermID, User. An element missing from the reply leaves its field at
        ''' the default: the earliest Date, Nothing or 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateTimeField As Date
        
        ''' <summary>
        ''' May arrive as Nothing, as an empty array, or holding Nothing entries. Code that walks it
        ''' should allow for all three before reading an entry's fields.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExceptionsField() As BrimeDor.Office.Client.Services.RequestService.WSExceptionInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceField As String
        
        ''' <summary>
        ''' Reads 0 both for a missing element and for a stored 0, so 0 alone does not show that the
        ''' element was sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TermIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserField As String
        
        ''' <summary>
        ''' The property is named DateTime while its type is written Date. Inside this class an
        ''' unqualified DateTime names this property, not the System type.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DateTime() As Date
            Get
                Return Me.DateTimeField
            End Get
            Set
                ' Same rule as EntityDateTime.Value: a change of Kind alone with equal ticks
                ' raises nothing and keeps the old Kind.
                If (Me.DateTimeField.Equals(value) <> True) Then
                    Me.DateTimeField = value
                    Me.RaisePropertyChanged("DateTime")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Exceptions() As BrimeDor.Office.Client.Services.RequestService.WSExceptionInfo()
            Get
                ' Returns the array itself, not a copy. A caller that changes its elements changes
                ' this fault's data, and no event is raised.
                Return Me.ExceptionsField
            End Get
            Set
                ' Compared by reference, so a new array with equal contents raises the event, but
                ' editing elements of the current array raises nothing. The value may be Nothing
                ' when the reply carries no exceptions.
                If (Object.ReferenceEquals(Me.ExceptionsField, value) <> True) Then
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
                If (Object.ReferenceEquals(Me.SourceField, value) <> True) Then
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
                ' Example: with TermID 3, assigning 3 raises nothing and assigning 4 raises TermID
                ' once. Integer comparison is by value, unlike the reference tests on Source and
                ' User.
                If (Me.TermIDField.Equals(value) <> True) Then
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
                ' Reference comparison, as for Source: an equal user name held in a new String
                ' instance still raises User.
                If (Object.ReferenceEquals(Me.UserField, value) <> True) Then
                    Me.UserField = value
                    Me.RaisePropertyChanged("User")
                End If
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="WSExceptionInfo", [Namespace]:="http://www.vendor.example/schemas/faults/")>  _
    Partial Public Class WSExceptionInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Elements of EntityFault.Exceptions. Members are written alphabetically: Message, Name,
        ''' PropertyName, TermID. A missing TermID reads as 0.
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
                ' Reference comparison, as in EntityString.Value.
                If (Object.ReferenceEquals(Me.MessageField, value) <> True) Then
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
                If (Object.ReferenceEquals(Me.NameField, value) <> True) Then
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
                If (Object.ReferenceEquals(Me.PropertyNameField, value) <> True) Then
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
                If (Me.TermIDField.Equals(value) <> True) Then
                    Me.TermIDField = value
                    Me.RaisePropertyChanged("TermID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Declared separately because this class derives from Object, not from the fault base.
        ''' Handlers on an EntityFault therefore do not see changes made to its entries.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so code outside this class and its subclasses cannot raise the event. Only
        ''' the four setters above call it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
