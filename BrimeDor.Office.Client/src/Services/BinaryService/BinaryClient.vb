' Declares the error-detail data contracts and a client proxy for the Binary contract.
' WelriVelBaseFault carries a message. EntityFault extends it with a time, source, user, an
' integer and a list of WSExceptionInfo entries, and the KnownType attribute on the base lets the
' data-contract serializer produce an EntityFault wherever the base type is declared. Every setter
' stores a value and raises PropertyChanged only when the stored value differs, so listeners see
' one notification per actual change. BinaryClient hands each contract operation unchanged to the
' channel held by its ClientBase base, so data goes from caller to channel to service and back
' with no local processing.
Namespace Services.BinaryService
    
    ''' <summary>
    ''' Base error contract holding only a message. KnownType(EntityFault) registers the subclass,
    ''' so a received EntityFault deserializes as itself even where this base type is declared.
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
        ''' Holds members of an incoming message that this contract does not define, so they are
        ''' written back out when the object is serialized again. NonSerialized keeps this holder
        ''' out of the runtime formatter serialization that the Serializable attribute enables.
        ''' </summary>
        <NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatter deserialization succeed when the stream lacks this field,
        ''' which then stays Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        ''' <summary>
        ''' EditorBrowsable Advanced hides this from default IntelliSense. The serializer reaches it
        ''' through the IExtensibleDataObject interface, not as a data member.
        ''' </summary>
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
                ' Strings are compared by reference. Assigning an equal string held in a different
                ' instance still counts as a change and raises the event. Assigning the same
                ' instance, or Nothing over Nothing, does not.
                If (Object.ReferenceEquals(Me.MessageField, value) <> True) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that EntityFault can raise notifications for its own members. RaiseEvent
        ''' does nothing when no handler is attached, so the setters need no check for listeners.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Detailed error contract that adds its own members to the inherited Message. It reuses the
    ''' base's ExtensionData, event and RaisePropertyChanged, so unknown members and notifications
    ''' are handled in one place.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="EntityFault", [Namespace]:="http://schemas.vendor.example/faults/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class EntityFault
        Inherits WelriVelBaseFault
        
        ''' <summary>
        ''' Date defaults to its minimum value, and that value remains when a message leaves this
        ''' member out.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateTimeField As Date
        
        ''' <summary>
        ''' Holds the per-item details as WSExceptionInfo entries; Nothing until set or
        ''' deserialized.
        ''' </summary>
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
                ' Date.Equals compares ticks only. A value that differs from the current one just
                ' in Kind is treated as unchanged, and it is neither stored nor announced.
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
                ' The array is compared by reference. Replacing entries inside the current array
                ' raises no event; only assigning a different array, or Nothing, does.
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
                ' Integer comparison by value. For example, 5 over 5 is ignored, while 5 over the
                ' default 0 stores and notifies.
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
                If (Object.ReferenceEquals(Me.UserField, value) <> True) Then
                    Me.UserField = value
                    Me.RaisePropertyChanged("User")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Standalone contract for one entry of EntityFault.Exceptions. It has its own extension data
    ''' and change notification and carries a message, a name, a property name and an integer.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="WSExceptionInfo", [Namespace]:="http://schemas.vendor.example/faults/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class WSExceptionInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PropertyNameField As String
        
        ''' <summary>
        ''' Integer field, so it reads 0 whenever a message omits it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TermIDField As Integer
        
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
                ' Reference comparison, as in every string setter here, so a fresh but equal
                ' string still notifies.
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same pattern as the base fault: the event is raised with this entry as sender, and
        ''' nothing happens when no handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Proxy whose ClientBase base manages the channel to the Binary contract. This class only maps
    ''' each contract member onto that channel.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class BinaryClient
        Inherits System.ServiceModel.ClientBase(Of Binary)
        Implements Binary
        
        ''' <summary>
        ''' Reads endpoint settings for this contract from application configuration.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint entry from configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named configuration entry but replaces its address with the given URI string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the previous constructor, but the address is passed as an EndpointAddress object
        ''' rather than a string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the endpoint entirely in code from a binding and an address, so no configuration
        ''' entry is read.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Each operation passes its argument straight to the channel and returns the service's
        ''' reply. Nothing is caught here, so communication errors and service faults reach the
        ''' caller directly.
        ''' </summary>
        Public Function Create(ByVal data As BinaryData) As BinaryData Implements Binary.Create
            Return MyBase.Channel.Create(data)
        End Function
        
        Public Function Retrieve(ByVal data As BinaryData) As BinaryData Implements Binary.Retrieve
            Return MyBase.Channel.Retrieve(data)
        End Function
        
        ''' <summary>
        ''' Update and Delete return nothing, so an exception from the channel is their only failure
        ''' signal.
        ''' </summary>
        Public Sub Update(ByVal data As BinaryData) Implements Binary.Update
            MyBase.Channel.Update(data)
        End Sub
        
        Public Sub Delete(ByVal data As BinaryData) Implements Binary.Delete
            MyBase.Channel.Delete(data)
        End Sub
        
        Public Function OpenNew(ByVal data As BinaryData) As BinaryData Implements Binary.OpenNew
            Return MyBase.Channel.OpenNew(data)
        End Function
        
        Public Function Validate(ByVal data As BinaryData) As BinaryData Implements Binary.Validate
            Return MyBase.Channel.Validate(data)
        End Function
        
        Public Function Save(ByVal data As BinaryData) As BinaryData Implements Binary.Save
            Return MyBase.Channel.Save(data)
        End Function
        
        ''' <summary>
        ''' Unlike the other operations, this one takes RetrieveCriteria and returns the DataSet
        ''' exactly as the channel delivers it.
        ''' </summary>
        Public Function RetrieveSet(ByVal data As RetrieveCriteria) As System.Data.DataSet Implements Binary.RetrieveSet
            Return MyBase.Channel.RetrieveSet(data)
        End Function
    End Class
End Namespace
