' Defines serializable data contracts. Five structures each pair a String, Boolean, Integer, Guid
' or Date Value with IsDirty, IsNothing and NoRights flags. EntityFault extends WelriVelBaseFault
' and carries an array of WSExceptionInfo, while RetrieveCriteria holds a FilterQuery of
' QueryProperty items. Every type keeps its data in private fields and exposes them through
' DataMember properties, and ExtensionData keeps unknown incoming elements so they survive a round
' trip. Every data-member setter raises PropertyChanged only when the new value differs from the
' stored one. No type validates input or links one member to another.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace Services.DocumentTypeService
    
    ''' <summary>
    ''' EntityString carries a String Value plus three Boolean flags. It is marked both Serializable
    ''' and DataContract, so it can go through a field-based formatter, which writes the private
    ''' fields below, and through DataContractSerializer, which uses the DataMember properties.
    ''' DebuggerStepThrough makes the debugger step over these members instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityString", [Namespace]:="http://www.exactsoftware.com/schemas/entities/")>  _
    Public Structure EntityString
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps the extension data out of field-based formatter output, so it
        ''' travels only with DataContractSerializer, through the ExtensionData property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a field-based formatter read a stream that lacks this field without
        ''' failing. The field then keeps its default, which here is False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Unlike the other wrappers, this payload is a reference type, so a new EntityString
        ''' starts with Value as Nothing while IsNothing starts as False; the structure keeps no
        ''' link between the two.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As String
        
        ''' <summary>
        ''' Through IExtensibleDataObject, DataContractSerializer stores elements it does not
        ''' recognise here on read and writes them back on write, so extra data survives a
        ''' read-modify-write cycle. This setter stores without a change check and raises no event.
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
        ''' DataMember sits on the property, not the field, so DataContractSerializer reads and
        ''' writes through the getter and setter. During a read the setter runs before any handler
        ''' can be attached, and RaiseEvent with no handlers does nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDirty() As Boolean
            Get
                Return Me.IsDirtyField
            End Get
            Set
                ' Boolean Equals compares values, so assigning True to a field that is already
                ' True neither stores nor raises. The flags do not react to each other or to
                ' Value: changing Value leaves IsDirty as it was.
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
        Public Property Value() As String
            Get
                Return Me.ValueField
            End Get
            Set
                ' ReferenceEquals compares object identity, not text. Two distinct String
                ' instances holding the same characters, such as one built by concatenation and
                ' one read from input, count as different, so the assignment raises
                ' PropertyChanged although the text is unchanged. Nothing replacing Nothing raises
                ' nothing.
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Because EntityString is a structure, the delegate behind this event is copied whenever
        ''' the value is assigned or passed. A handler added to one variable is seen by copies made
        ''' afterwards but not by earlier ones, and setting a property on a copy never changes the
        ''' variable it came from.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Structures cannot declare Protected members, so this is Public and any caller can raise
        ''' the event with any name. Passing Me as sender boxes a copy of the structure as it is at
        ''' that moment, so a handler that changes the sender changes only that copy.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' EntityBoolean has the same layout, serialization attributes and change rules as
    ''' EntityString. Only the type of Value differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityBoolean", [Namespace]:="http://www.exactsoftware.com/schemas/entities/")>  _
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
        
        ''' <summary>
        ''' A Boolean Value cannot be Nothing. A fresh EntityBoolean reads False, and the structure
        ''' does not set IsNothing to tell that default apart from an assigned False.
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
                ' Boolean Equals means that changing False to True raises once, and assigning True
                ' again afterwards raises nothing.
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
    ''' EntityInteger follows the same pattern with a 32-bit Integer Value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityInteger", [Namespace]:="http://www.exactsoftware.com/schemas/entities/")>  _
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
        
        ''' <summary>
        ''' Value defaults to 0. A stream that omits this field leaves it at 0 under OptionalField,
        ''' which looks the same as an explicit 0.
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
        Public Property Value() As Integer
            Get
                Return Me.ValueField
            End Get
            Set
                ' Integer Equals compares numbers: with Value at 5, assigning 5 changes nothing,
                ' while assigning 6 stores the new value and raises once.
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
    ''' EntityGuid follows the same pattern with a Guid Value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityGuid", [Namespace]:="http://www.exactsoftware.com/schemas/entities/")>  _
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
        Public Property Value() As System.Guid
            Get
                Return Me.ValueField
            End Get
            Set
                ' Guid.Equals compares the Guid values, so the same Guid parsed from upper-case
                ' and from lower-case text counts as unchanged and raises nothing.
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
    ''' EntityDateTime follows the same pattern with a Date Value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityDateTime", [Namespace]:="http://www.exactsoftware.com/schemas/entities/")>  _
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
        ''' Date defaults to Date.MinValue, so an EntityDateTime that was never given a value reads
        ''' as that minimum rather than as Nothing.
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
                ' Date Equals compares the two dates, so assigning the same Date again raises
                ' nothing.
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
    ''' WelriVelBaseFault is the root of the fault contracts and carries only Message. KnownType
    ''' tells DataContractSerializer that an EntityFault may appear wherever this base type is
    ''' declared, so a reader typed to the base still gets the derived fault back with its extra
    ''' members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="WelriVelBaseFault", [Namespace]:="http://www.exactsoftware.com/schemas/faults/"),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityFault))>  _
    Public Class WelriVelBaseFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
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
                ' Message uses the same identity check as EntityString.Value, so equal text held
                ' in a different String instance still raises.
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' A derived class cannot use RaiseEvent on an event declared in its base, so EntityFault's
        ''' setters raise their changes through this Protected method. Code outside the hierarchy
        ''' cannot raise the event, and the sender is the object itself, not a copy.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' EntityFault inherits ExtensionData, PropertyChanged and Message from WelriVelBaseFault. Its
    ''' own members are serialized alongside Message under the faults namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityFault", [Namespace]:="http://www.exactsoftware.com/schemas/faults/")>  _
    Public Class EntityFault
        Inherits WelriVelBaseFault
        
        ''' <summary>
        ''' Because PropertyChanged is declared on the base class, one handler attached to an
        ''' EntityFault hears changes to Message as well as to the five members declared here.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateTimeField As Date
        
        ''' <summary>
        ''' The getter returns this array reference itself. Callers writing into its slots change
        ''' the fault's contents without any PropertyChanged being raised.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExceptionsField() As WSExceptionInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TermIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserField As String
        
        ''' <summary>
        ''' This property is named like System.DateTime, so inside EntityFault an unqualified
        ''' DateTime resolves to the property and not the type; use Date or the qualified name for
        ''' the type.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DateTime() As Date
            Get
                Return Me.DateTimeField
            End Get
            Set
                If (Me.DateTimeField.Equals(value) <> true) Then
                    Me.DateTimeField = value
                    Me.RaisePropertyChanged("DateTime")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Exceptions() As WSExceptionInfo()
            Get
                Return Me.ExceptionsField
            End Get
            Set
                ' Only assigning a different array instance raises. Assigning the same array again
                ' after editing it raises nothing, and Nothing is accepted and stored like any
                ' other value.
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
                ' TermID is compared by value, and a fresh fault reads 0.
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
                If (Object.ReferenceEquals(Me.UserField, value) <> true) Then
                    Me.UserField = value
                    Me.RaisePropertyChanged("User")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' WSExceptionInfo describes one entry of EntityFault.Exceptions with Message, Name,
    ''' PropertyName and TermID, all optional on the wire. It does not derive from the fault base,
    ''' so it has its own event and its own ExtensionData.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="WSExceptionInfo", [Namespace]:="http://www.exactsoftware.com/schemas/faults/")>  _
    Public Class WSExceptionInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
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
                ' The three String setters here all use the identity check, so equal text in a new
                ' instance still raises.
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
                If (Object.ReferenceEquals(Me.PropertyNameField, value) <> true) Then
                    Me.PropertyNameField = value
                    Me.RaisePropertyChanged("PropertyName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This TermID is a separate field from EntityFault.TermID, and nothing keeps the two in
        ''' step.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TermID() As Integer
            Get
                Return Me.TermIDField
            End Get
            Set
                If (Me.TermIDField.Equals(value) <> true) Then
                    Me.TermIDField = value
                    Me.RaisePropertyChanged("TermID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each setter passes its property name as a literal. Renaming a property without updating
        ''' that literal would make the event report a name that no longer exists, and binding code
        ''' listening for the new name would never be notified.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' RetrieveCriteria groups an entity name, a FilterQuery, a batch size and a session id into
    ''' one contract. The class only stores these values. Nothing checks that BatchSize is positive
    ''' or that EntityName is set, so the defaults of 0 and Nothing pass through unchanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RetrieveCriteria", [Namespace]:="http://www.exactsoftware.com/schemas/entities/")>  _
    Public Class RetrieveCriteria
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' BatchSize and SessionId are 64-bit Long values, so a number outside the Integer range,
        ''' such as 3,000,000,000, fits without overflow.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BatchSizeField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EntityNameField As String
        
        ''' <summary>
        ''' Holds a reference to a FilterQuery object, and Nothing is both allowed and the default.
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
                ' References are compared, so the event fires only when a different FilterQuery
                ' object is assigned. Replacing the held query's Properties raises PropertyChanged
                ' on that FilterQuery, not on this RetrieveCriteria.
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
                ' Long Equals compares values: with SessionId at 42, assigning 42 again does
                ' nothing.
                If (Me.SessionIdField.Equals(value) <> true) Then
                    Me.SessionIdField = value
                    Me.RaisePropertyChanged("SessionId")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' FilterQuery wraps a single array of QueryProperty items and passes their order and contents
    ''' through as given.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FilterQuery", [Namespace]:="http://www.exactsoftware.com/schemas/entities/")>  _
    Public Class FilterQuery
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The default is Nothing, not an empty array, so code reading Properties must handle both
        ''' Nothing and a zero-length array.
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
                ' Replacing the array raises PropertyChanged, but writing into an element of the
                ' current array does not, since only the reference is compared.
                If (Object.ReferenceEquals(Me.PropertiesField, value) <> true) Then
                    Me.PropertiesField = value
                    Me.RaisePropertyChanged("Properties")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' As in the other classes, subscribers receive this FilterQuery instance itself as the
        ''' sender, so changes made through the sender affect the object that raised the event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
