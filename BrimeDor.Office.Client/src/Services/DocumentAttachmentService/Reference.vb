' Declares the data contracts for document attachments, built from three wrapper structures that
' each pair a String, Guid or Boolean value with IsDirty, IsNothing and NoRights flags, plus the
' same fault contracts the binary service uses. DocumentAttachmentData stores its members as these
' structures, so reading a member yields a copy, and a change reaches the object only when the
' copy is assigned back through the setter. Every setter compares the old and new values and
' raises PropertyChanged only when they differ. For the structure-typed members, that comparison
' is field-by-field value equality. AttachmentFileName and DocumentID are required when the
' data-contract serializer reads a message.
Namespace Services.DocumentAttachmentService
    
    ''' <summary>
    ''' Attachment record. Every member is a wrapper structure, so none of them can be Nothing. A
    ''' member that was never set holds the structure's default: Value Nothing or an empty Guid, and
    ''' all flags False.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="DocumentAttachmentData", [Namespace]:="http://schemas.vendor.example/entities/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class DocumentAttachmentData
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps members of an incoming message that this contract does not know, so they are
        ''' written back when the record is sent again. It is excluded from formatter serialization.
        ''' </summary>
        <NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatter deserialization proceed when this field is absent, leaving
        ''' the default structure in place.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AttachmentFileExtensionField As EntityString
        
        ''' <summary>
        ''' This field has no OptionalField marker. Formatter deserialization of a stream that lacks
        ''' it fails, which matches IsRequired on its data member.
        ''' </summary>
        Private AttachmentFileNameField As EntityString
        
        Private DocumentIDField As EntityGuid
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IDField As EntityGuid
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageIDField As EntityGuid
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PrepareDownloadField As EntityBoolean
        
        ''' <summary>
        ''' The version is held as text in an EntityString, so it is never interpreted numerically
        ''' by these types.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VersionNumberField As EntityString
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AttachmentFileExtension() As EntityString
            Get
                Return Me.AttachmentFileExtensionField
            End Get
            Set
                ' Equals on a structure compares each of its fields with that field's own Equals:
                ' ExtensionData, the three flags, Value (a String, so compared by content) and the
                ' event's handler list. One differing field counts as a change. For example, an
                ' equal Value with the same flags, no handlers and no extension data is treated as
                ' equal, so nothing is stored or raised.
                If (Me.AttachmentFileExtensionField.Equals(value) <> True) Then
                    Me.AttachmentFileExtensionField = value
                    Me.RaisePropertyChanged("AttachmentFileExtension")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired makes the data-contract serializer reject an incoming message that lacks this
        ''' member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property AttachmentFileName() As EntityString
            Get
                Return Me.AttachmentFileNameField
            End Get
            Set
                If (Me.AttachmentFileNameField.Equals(value) <> True) Then
                    Me.AttachmentFileNameField = value
                    Me.RaisePropertyChanged("AttachmentFileName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required as well. Because EntityGuid is a structure, there is always something to send
        ''' here, namely an empty Guid with all flags False when it was never set.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property DocumentID() As EntityGuid
            Get
                Return Me.DocumentIDField
            End Get
            Set
                ' The comparison covers every field of the structure. An EntityGuid whose Value
                ' equals the current one but whose IsDirty differs still counts as a change, so it
                ' is stored and announced.
                If (Me.DocumentIDField.Equals(value) <> True) Then
                    Me.DocumentIDField = value
                    Me.RaisePropertyChanged("DocumentID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ID() As EntityGuid
            Get
                Return Me.IDField
            End Get
            Set
                ' Same structure equality as DocumentID. Reassigning an identical copy, flags
                ' included, raises nothing.
                If (Me.IDField.Equals(value) <> True) Then
                    Me.IDField = value
                    Me.RaisePropertyChanged("ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageID() As EntityGuid
            Get
                Return Me.MessageIDField
            End Get
            Set
                ' Optional, unlike DocumentID, so a message without it leaves the default
                ' EntityGuid with an empty Guid.
                If (Me.MessageIDField.Equals(value) <> True) Then
                    Me.MessageIDField = value
                    Me.RaisePropertyChanged("MessageID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PrepareDownload() As EntityBoolean
            Get
                Return Me.PrepareDownloadField
            End Get
            Set
                ' False over False with identical flags is ignored, while True over the default
                ' False stores and notifies once.
                If (Me.PrepareDownloadField.Equals(value) <> True) Then
                    Me.PrepareDownloadField = value
                    Me.RaisePropertyChanged("PrepareDownload")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VersionNumber() As EntityString
            Get
                Return Me.VersionNumberField
            End Get
            Set
                ' Compared as text inside the structure, so Value "2" and "2.0" are different
                ' versions and the second assignment notifies.
                If (Me.VersionNumberField.Equals(value) <> True) Then
                    Me.VersionNumberField = value
                    Me.RaisePropertyChanged("VersionNumber")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises with the record as sender. The outer event fires only through these setters,
        ''' never when a structure member changes on its own.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Text wrapper with three flags that are set independently of Value. Nothing in this structure
    ''' derives IsNothing from whether Value is Nothing, or the other way round.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="EntityString", [Namespace]:="http://schemas.vendor.example/entities/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Structure EntityString
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Copying the structure copies this reference, so copies share one extension data object
        ''' rather than each cloning it.
        ''' </summary>
        <NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        ''' <summary>
        ''' Plain Boolean flag with no link to ValueField; it changes only through its own setter or
        ''' through deserialization.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As String
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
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
                ' Flag setters compare by value. For example, setting IsDirty True when it is
                ' already True is ignored.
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
        Public Property Value() As String
            Get
                Return Me.ValueField
            End Get
            Set
                ' Within the structure, Value is compared by reference. An equal string in a new
                ' instance raises the event on the structure being changed, but the containing
                ' record is not notified until that structure is assigned back to the record's
                ' property.
                If (Object.ReferenceEquals(Me.ValueField, value) <> True) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The handler list is a field of the structure, so it is copied with every assignment.
        ''' Handlers attached before a copy is taken run for changes to both copies, while handlers
        ''' attached afterwards belong only to the copy they were added to.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Public because structure members cannot be Protected. Passing Me boxes a copy of the
        ''' structure as the sender, so a handler that alters the sender leaves the original
        ''' unchanged.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Same shape as EntityString but holds a Guid. Its default Value is Guid.Empty, which is
    ''' identical to an explicitly assigned empty Guid.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="EntityGuid", [Namespace]:="http://schemas.vendor.example/entities/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Structure EntityGuid
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' A value type, so this field is never Nothing and reads Guid.Empty until it is set.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As System.Guid
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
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
        Public Property Value() As System.Guid
            Get
                Return Me.ValueField
            End Get
            Set
                ' Guid compares by value, so reassigning the same identifier raises nothing, and
                ' any differing byte makes it a change.
                If (Me.ValueField.Equals(value) <> True) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' As in EntityString, the sender is a boxed copy of this structure taken at the moment of
        ''' raising.
        ''' </summary>
        Public Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Structure
    
    ''' <summary>
    ''' Boolean variant of the wrapper. A default instance has Value False and every flag False.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="EntityBoolean", [Namespace]:="http://schemas.vendor.example/entities/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Structure EntityBoolean
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDirtyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNothingField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoRightsField As Boolean
        
        ''' <summary>
        ''' Defaults to False, so a message that omits Value reads the same as an explicit False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Boolean
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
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
                ' Value comparison, so False over the default False is ignored, while True stores
                ' and notifies.
                If (Me.ValueField.Equals(value) <> True) Then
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
    ''' Carries the same data contract name and namespace as the binary service's fault contracts,
    ''' so both describe the same message shape. They are still separate types, and an instance of
    ''' one cannot be assigned to a variable of the other.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="WelriVelBaseFault", [Namespace]:="http://schemas.vendor.example/faults/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityFault))>  _
    Public Class WelriVelBaseFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unknown members of a received fault are kept here and re-emitted if the fault is
        ''' serialized again.
        ''' </summary>
        <NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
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
                ' Reference comparison, as in the other string setters, so an equal string in a
                ' new instance still notifies.
                If (Object.ReferenceEquals(Me.MessageField, value) <> True) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so the EntityFault below can announce its own member changes through this
        ''' base.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Adds a time, source, user, an integer and an exception list to the inherited Message, with
    ''' the same setter pattern as the rest of this namespace.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="EntityFault", [Namespace]:="http://schemas.vendor.example/faults/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class EntityFault
        Inherits WelriVelBaseFault
        
        ''' <summary>
        ''' The minimum Date value remains here when a message leaves this member out.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateTimeField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExceptionsField() As WSExceptionInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TermIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserField As String
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DateTime() As Date
            Get
                Return Me.DateTimeField
            End Get
            Set
                ' Date.Equals compares ticks only, so a value that differs just in Kind is not
                ' stored.
                If (Me.DateTimeField.Equals(value) <> True) Then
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
                ' The array is compared by reference. Changing entries of the current array is not
                ' reported; only swapping in another array, or Nothing, is.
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
                ' Integer by value. For example, 0 over the default 0 is ignored, while 7 over 0
                ' stores and notifies.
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
                ' Compared by reference like Source, so a new string instance with the same text
                ' still raises the event.
                If (Object.ReferenceEquals(Me.UserField, value) <> True) Then
                    Me.UserField = value
                    Me.RaisePropertyChanged("User")
                End If
            End Set
        End Property
    End Class
End Namespace
