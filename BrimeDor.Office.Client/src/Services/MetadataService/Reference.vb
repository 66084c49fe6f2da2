' Defines the client-side data contracts that carry entity metadata from a WCF metadata service.
' An entity holds one interface and one permission wrapper. The interface holds an array of
' property descriptions, and the permission wrapper holds an array of MetadataOperation items.
' DataContractSerializer builds these objects from service messages by matching contract name and
' namespace, and it keeps unrecognized elements in each object's ExtensionData so they survive a
' round trip. Each class raises PropertyChanged from its setters only when the stored value
' changes: strings, arrays and objects are compared by reference, while Booleans, Integers and the
' enum use Equals. No class validates or links its values, so callers walking Interface,
' Properties and OperationPermissions must check each level for Nothing.
Option Strict On
Option Explicit On


Namespace Services.MetadataService
    
    ''' <summary>
    ''' MetadataEntity describes one entity through its interface and operation permissions. Its
    ''' namespace is the metadata schema, unlike the document-type contracts. Name and Namespace
    ''' must match the service, or every member deserializes as Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="MetadataEntity", [Namespace]:="http://www.mimelor.com/schemas/metadata/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class MetadataEntity
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from binary serialization because ExtensionDataObject is not serializable that
        ''' way. Unknown elements are kept only across WCF calls.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Stays Nothing when the service omits Interface. Readers must check before walking
        ''' Properties.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InterfaceField As BrimeDor.Office.Client.Services.MetadataService.MetadataInterface
        
        ''' <summary>
        ''' OptionalField also covers binary deserialization: a stream that lacks this field leaves
        ''' it Nothing instead of throwing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' This field holds a single wrapper object, not the list itself. The operations array sits
        ''' one level further down, so reading permissions needs two Nothing checks: this field
        ''' first, then its Operations.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OperationPermissionsField As BrimeDor.Office.Client.Services.MetadataService.MetadataOperationPermission
        
        ''' <summary>
        ''' Preserves elements unknown to this contract so they are sent back unchanged. Hidden from
        ''' property grids because it is not user data.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Returns the same instance the serializer stored, so assigning it to another
                ' MetadataEntity carries the unknown elements along with it.
                Return Me.extensionDataField
            End Get
            Set
                ' This setter has no change check and raises no PropertyChanged, unlike the data
                ' members, so bindings never react to it.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Brackets only escape the VB keyword. The wire name and the change notification both use
        ''' "Interface".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property [Interface]() As BrimeDor.Office.Client.Services.MetadataService.MetadataInterface
            Get
                ' Returns the shared instance. Edits made through it change this entity's
                ' interface without raising PropertyChanged here, because only a new reference
                ' counts as a change.
                Return Me.InterfaceField
            End Get
            Set
                ' Compared by reference. A newly deserialized but identical object always counts
                ' as a change.
                If (Object.ReferenceEquals(Me.InterfaceField, value) <> true) Then
                    ' The field is stored before the event fires, so a handler that reads
                    ' Interface during the notification already sees the new object.
                    Me.InterfaceField = value
                    ' Listeners must watch for "Interface" without brackets.
                    Me.RaisePropertyChanged("Interface")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Strings are compared by reference. Assigning a new String with the same text, such as
        ''' one built at runtime, still raises PropertyChanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' ReferenceEquals(Nothing, Nothing) is True, so clearing a Name that is already
                ' Nothing raises no event.
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing when absent. Treat that as no permission information rather than as an empty
        ''' list.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OperationPermissions() As BrimeDor.Office.Client.Services.MetadataService.MetadataOperationPermission
            Get
                Return Me.OperationPermissionsField
            End Get
            Set
                ' A fresh wrapper from a second service call always counts as a change here, even
                ' if its operations are identical.
                If (Object.ReferenceEquals(Me.OperationPermissionsField, value) <> true) Then
                    Me.OperationPermissionsField = value
                    ' This notification signals only a new wrapper. Edits to the existing
                    ' wrapper's Operations array raise it on that wrapper, not here.
                    Me.RaisePropertyChanged("OperationPermissions")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' In VB, RaiseEvent on an event with no handlers does nothing, so the setters work with no
        ''' subscriber attached.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The argument must equal the property name, or data bindings will not refresh.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Handlers run synchronously on the setter's thread before the setter returns. An
            ' exception in a handler propagates out of the property assignment after the field has
            ' already been updated.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The property set of an entity, plus the key and source names it maps to. All four members
    ''' are optional, so any of them may be Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="MetadataInterface", [Namespace]:="http://www.mimelor.com/schemas/metadata/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class MetadataInterface
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Binary serialization does not copy this field, so a clone made that way loses unknown
        ''' service elements and sends back only the four known members.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' This is plain text, and nothing checks that it names an entry in Properties, so the two
        ''' can disagree.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KeyPropertyField As String
        
        ''' <summary>
        ''' Nothing if the service sends no Properties element, and empty if it sends an empty one.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertiesField() As BrimeDor.Office.Client.Services.MetadataService.MetadataProperty
        
        ''' <summary>
        ''' SourceKey and SourceName are independent strings. Nothing here requires one when the
        ''' other is set.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceKeyField As String
        
        ''' <summary>
        ''' This field is unrelated to the SourceName on MetadataProperty. Each class keeps its own
        ''' value, with no link between them.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceNameField As String
        
        ''' <summary>
        ''' Each nested object keeps its own extension store, so unknown elements are preserved at
        ''' every level of the entity tree.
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
        Public Property KeyProperty() As String
            Get
                Return Me.KeyPropertyField
            End Get
            Set
                ' Only the very same String instance, or Nothing over Nothing, is skipped. Equal
                ' text held in a different instance raises "KeyProperty".
                If (Object.ReferenceEquals(Me.KeyPropertyField, value) <> true) Then
                    Me.KeyPropertyField = value
                    Me.RaisePropertyChanged("KeyProperty")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Properties() As BrimeDor.Office.Client.Services.MetadataService.MetadataProperty()
            Get
                ' Returns the live array, not a copy, so a caller that sorts or overwrites its
                ' elements alters this object silently.
                Return Me.PropertiesField
            End Get
            Set
                ' Only replacing the array raises PropertyChanged. Changing an element inside the
                ' array does not.
                If (Object.ReferenceEquals(Me.PropertiesField, value) <> true) Then
                    ' To make a binding refresh after editing the list, assign a new array.
                    ' Reassigning the same array reference is skipped by the check above.
                    Me.PropertiesField = value
                    Me.RaisePropertyChanged("Properties")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SourceKey() As String
            Get
                Return Me.SourceKeyField
            End Get
            Set
                ' The reference check means that assigning "" after Nothing raises "SourceKey",
                ' because Nothing and an empty String are different references.
                If (Object.ReferenceEquals(Me.SourceKeyField, value) <> true) Then
                    Me.SourceKeyField = value
                    Me.RaisePropertyChanged("SourceKey")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SourceName() As String
            Get
                Return Me.SourceNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SourceNameField, value) <> true) Then
                    Me.SourceNameField = value
                    Me.RaisePropertyChanged("SourceName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each class declares its own event and raiser instead of sharing a base. A listener must
        ''' subscribe separately to the entity, its interface, its permission wrapper and each
        ''' property object to hear every change.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps the list of operations allowed on an entity.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="MetadataOperationPermission", [Namespace]:="http://www.mimelor.com/schemas/metadata/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class MetadataOperationPermission
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Elements the service sends beyond Operations are kept only in this store for the round
        ''' trip.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Nothing when omitted. Check before iterating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OperationsField() As BrimeDor.Office.Client.Services.MetadataService.MetadataOperation
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Operations is this class's single data member, so it is the only source of this object's
        ''' PropertyChanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Operations() As BrimeDor.Office.Client.Services.MetadataService.MetadataOperation()
            Get
                ' Nothing and an empty array are distinct results here. A For Each over an empty
                ' array runs zero times, while a For Each over Nothing throws
                ' NullReferenceException.
                Return Me.OperationsField
            End Get
            Set
                ' Array identity decides the change. Replacing the array with a new one of the
                ' same length and content still raises "Operations".
                If (Object.ReferenceEquals(Me.OperationsField, value) <> true) Then
                    Me.OperationsField = value
                    Me.RaisePropertyChanged("Operations")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' MetadataProperty describes one property: its type, limits, formatting flags and defaults.
    ''' Every member is optional, so an omitted Boolean reads False and an omitted Integer reads 0.
    ''' An absent flag cannot be told apart from one sent as false.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="MetadataProperty", [Namespace]:="http://www.mimelor.com/schemas/metadata/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class MetadataProperty
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The value is stored as received. Nothing in this class applies it to any input value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AllowedCharactersField As String
        
        ''' <summary>
        ''' The fields are declared alphabetically, which matches the serializer's default member
        ''' order. Keep them aligned with their DataMember properties when regenerating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AutoIncrementField As Boolean
        
        ''' <summary>
        ''' Caption, Description and Name are separate strings. None of them falls back to another
        ''' when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CaptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DefaultValueField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        ''' <summary>
        ''' Reads 0 when omitted, which cannot be told apart from a sent 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LengthField As Integer
        
        ''' <summary>
        ''' LowerRange, UpperRange and DefaultValue are plain text whatever Type says. Nothing in
        ''' this class parses or checks them against Type.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LowerRangeField As String
        
        ''' <summary>
        ''' Because an omitted element reads False, a property the service does not mark reads as
        ''' not mandatory.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MandatoryField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' NumericString is a plain Boolean. It is not tied to Type, so it can be True on a
        ''' property of any PropertyType.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumericStringField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RightAlignedField As Boolean
        
        ''' <summary>
        ''' Scale is an Integer like Length. Both default to 0, and neither is checked against the
        ''' other or against Type.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ScaleField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecurityContextIncludedField As Boolean
        
        ''' <summary>
        ''' The choices are kept as one undivided string, and this class does not split them into
        ''' separate values.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SelectionValuesField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceNameField As String
        
        ''' <summary>
        ''' When the service omits Type, this keeps the enum default, the first member [string].
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TypeField As BrimeDor.Office.Client.Services.MetadataService.MetadataProperty.PropertyType
        
        ''' <summary>
        ''' Flags such as Unsigned, ZeroFill and UpperCase are stored independently. Combinations
        ''' that conflict with Type, for example Unsigned on a [date] property, are accepted as
        ''' sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UnsignedField As Boolean
        
        ''' <summary>
        ''' Like the other flags, UpperCase is only stored here. No setter in this class changes
        ''' text fields when it is True.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UpperCaseField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UpperRangeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ZeroEqualsNullField As Boolean
        
        ''' <summary>
        ''' ZeroFill and ZeroEqualsNull are separate Booleans, and setting one has no effect on the
        ''' other.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ZeroFillField As Boolean
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The wire name is the property name, and members without an Order are written
        ''' alphabetically. Renaming or reordering here breaks matching with the service schema.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AllowedCharacters() As String
            Get
                Return Me.AllowedCharactersField
            End Get
            Set
                ' Text members use reference comparison while the flags use Equals. The difference
                ' matters only for strings, where equal text in a new instance still notifies.
                If (Object.ReferenceEquals(Me.AllowedCharactersField, value) <> true) Then
                    Me.AllowedCharactersField = value
                    Me.RaisePropertyChanged("AllowedCharacters")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AutoIncrement() As Boolean
            Get
                Return Me.AutoIncrementField
            End Get
            Set
                ' Value types use Equals, so setting the same Boolean again raises no event.
                If (Me.AutoIncrementField.Equals(value) <> true) Then
                    Me.AutoIncrementField = value
                    Me.RaisePropertyChanged("AutoIncrement")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Caption() As String
            Get
                Return Me.CaptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CaptionField, value) <> true) Then
                    Me.CaptionField = value
                    Me.RaisePropertyChanged("Caption")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing and "" are different references, so switching DefaultValue between them raises
        ''' "DefaultValue" even though neither holds text.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DefaultValue() As String
            Get
                Return Me.DefaultValueField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DefaultValueField, value) <> true) Then
                    Me.DefaultValueField = value
                    Me.RaisePropertyChanged("DefaultValue")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Description() As String
            Get
                Return Me.DescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DescriptionField, value) <> true) Then
                    Me.DescriptionField = value
                    Me.RaisePropertyChanged("Description")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Worked case: Length is 0 after an omitted element. Setting it to 40 raises "Length"
        ''' once, and setting 40 again raises nothing because 40.Equals(40) is True.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Length() As Integer
            Get
                Return Me.LengthField
            End Get
            Set
                If (Me.LengthField.Equals(value) <> true) Then
                    Me.LengthField = value
                    Me.RaisePropertyChanged("Length")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The range is compared as text by reference, not by magnitude. "10" and "10.0" are
        ''' different values here, and neither is checked against UpperRange.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LowerRange() As String
            Get
                Return Me.LowerRangeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LowerRangeField, value) <> true) Then
                    Me.LowerRangeField = value
                    Me.RaisePropertyChanged("LowerRange")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Mandatory() As Boolean
            Get
                Return Me.MandatoryField
            End Get
            Set
                ' Equals on a Boolean compares values, so toggling Mandatory from False to True
                ' and back raises two events.
                If (Me.MandatoryField.Equals(value) <> true) Then
                    Me.MandatoryField = value
                    Me.RaisePropertyChanged("Mandatory")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Name may be Nothing, and nothing here enforces that names are unique within a
        ''' MetadataInterface's Properties array.
        ''' </summary>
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
        Public Property NumericString() As Boolean
            Get
                Return Me.NumericStringField
            End Get
            Set
                ' Setting NumericString to its current value raises nothing, so repeated
                ' assignments from a form never flood listeners.
                If (Me.NumericStringField.Equals(value) <> true) Then
                    Me.NumericStringField = value
                    Me.RaisePropertyChanged("NumericString")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RightAligned() As Boolean
            Get
                Return Me.RightAlignedField
            End Get
            Set
                If (Me.RightAlignedField.Equals(value) <> true) Then
                    Me.RightAlignedField = value
                    Me.RaisePropertyChanged("RightAligned")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Scale() As Integer
            Get
                Return Me.ScaleField
            End Get
            Set
                If (Me.ScaleField.Equals(value) <> true) Then
                    Me.ScaleField = value
                    Me.RaisePropertyChanged("Scale")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SecurityContextIncluded() As Boolean
            Get
                ' SecurityContextIncluded reads False when omitted, the same as when the service
                ' sends false.
                Return Me.SecurityContextIncludedField
            End Get
            Set
                If (Me.SecurityContextIncludedField.Equals(value) <> true) Then
                    Me.SecurityContextIncludedField = value
                    Me.RaisePropertyChanged("SecurityContextIncluded")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SelectionValues() As String
            Get
                Return Me.SelectionValuesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SelectionValuesField, value) <> true) Then
                    Me.SelectionValuesField = value
                    Me.RaisePropertyChanged("SelectionValues")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SourceName() As String
            Get
                Return Me.SourceNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SourceNameField, value) <> true) Then
                    Me.SourceNameField = value
                    Me.RaisePropertyChanged("SourceName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Any enum value sent by the service that is not declared in PropertyType makes the whole
        ''' message fail to deserialize.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Type() As BrimeDor.Office.Client.Services.MetadataService.MetadataProperty.PropertyType
            Get
                ' Returns [string] both when the service sent "string" and when it omitted Type,
                ' so callers cannot tell the two cases apart.
                Return Me.TypeField
            End Get
            Set
                ' Enum Equals compares the enum type and underlying value. Setting humanid over
                ' [string] raises "Type", and setting [string] again raises nothing.
                If (Me.TypeField.Equals(value) <> true) Then
                    Me.TypeField = value
                    Me.RaisePropertyChanged("Type")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Unsigned() As Boolean
            Get
                Return Me.UnsignedField
            End Get
            Set
                If (Me.UnsignedField.Equals(value) <> true) Then
                    Me.UnsignedField = value
                    Me.RaisePropertyChanged("Unsigned")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UpperCase() As Boolean
            Get
                Return Me.UpperCaseField
            End Get
            Set
                ' UpperCase uses the same value comparison as the other flags, so only a real flip
                ' from False to True or back notifies.
                If (Me.UpperCaseField.Equals(value) <> true) Then
                    Me.UpperCaseField = value
                    Me.RaisePropertyChanged("UpperCase")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' UpperRange is paired with LowerRange only by name. A lower bound above the upper bound
        ''' is stored without complaint.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UpperRange() As String
            Get
                Return Me.UpperRangeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UpperRangeField, value) <> true) Then
                    Me.UpperRangeField = value
                    Me.RaisePropertyChanged("UpperRange")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ZeroEqualsNull() As Boolean
            Get
                Return Me.ZeroEqualsNullField
            End Get
            Set
                ' ZeroEqualsNull follows the flag rule: the default False is indistinguishable
                ' from an explicit false.
                If (Me.ZeroEqualsNullField.Equals(value) <> true) Then
                    Me.ZeroEqualsNullField = value
                    Me.RaisePropertyChanged("ZeroEqualsNull")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ZeroFill() As Boolean
            Get
                Return Me.ZeroFillField
            End Get
            Set
                ' ZeroFill is the last member alphabetically, which places it last in the
                ' serialized element order.
                If (Me.ZeroFillField.Equals(value) <> true) Then
                    Me.ZeroFillField = value
                    Me.RaisePropertyChanged("ZeroFill")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only when a setter stores a different value. Deserialization assigns fields
        ''' directly and raises nothing.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This method is Protected, so a derived class can raise notifications for members it
        ''' adds. It does not check that the name matches an existing property.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
        
        ''' <summary>
        ''' The contract name includes the enclosing class, "MetadataProperty.PropertyType". It must
        ''' stay that way to match the service schema.
        ''' </summary>
        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
         System.Runtime.Serialization.DataContractAttribute(Name:="MetadataProperty.PropertyType", [Namespace]:="http://www.mimelor.com/schemas/metadata/entities/")>  _
        Public Enum PropertyType
            
            ''' <summary>
            ''' Without a Value, each member is written as its own name, so [string] travels as
            ''' "string". Brackets only escape VB keywords. Renaming a member changes its wire
            ''' value.
            ''' </summary>
            <System.Runtime.Serialization.EnumMemberAttribute()>  _
            [string]
            
            <System.Runtime.Serialization.EnumMemberAttribute()>  _
            number
            
            ''' <summary>
            ''' The brackets escape the Date keyword. The wire text is "date", matching the member
            ''' name exactly.
            ''' </summary>
            <System.Runtime.Serialization.EnumMemberAttribute()>  _
            [date]
            
            <System.Runtime.Serialization.EnumMemberAttribute()>  _
            binary
            
            ''' <summary>
            ''' With no explicit values, members are numbered from 0 in declaration order, so guid
            ''' holds 4.
            ''' </summary>
            <System.Runtime.Serialization.EnumMemberAttribute()>  _
            guid
            
            <System.Runtime.Serialization.EnumMemberAttribute()>  _
            [double]
            
            ''' <summary>
            ''' [boolean] travels as "boolean". The VB Boolean type and this member are unrelated
            ''' apart from the name.
            ''' </summary>
            <System.Runtime.Serialization.EnumMemberAttribute()>  _
            [boolean]
            
            <System.Runtime.Serialization.EnumMemberAttribute()>  _
            [integer]
            
            ''' <summary>
            ''' Inserting a member before existing ones shifts the numeric values of the later
            ''' members. That matters to code that stores or compares the numbers, but not to the
            ''' wire text.
            ''' </summary>
            <System.Runtime.Serialization.EnumMemberAttribute()>  _
            picture
            
            ''' <summary>
            ''' The numeric values of these members never reach the wire, but [string] must stay
            ''' first because it is the default for an omitted Type.
            ''' </summary>
            <System.Runtime.Serialization.EnumMemberAttribute()>  _
            humanid
        End Enum
    End Class
End Namespace
