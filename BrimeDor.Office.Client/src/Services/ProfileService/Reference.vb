' Defines the data contracts and client proxy for a profile service reached through WCF.
' ProfileClient forwards each operation through ClientBase's Channel: callers send ProfileData or
' RetrieveCriteria and get back ProfileData, a DataSet, or nothing. The service reports errors
' with EntityFault, which extends WelriVelBaseFault and lists WSExceptionInfo entries. Every
' contract class keeps members it does not declare in ExtensionData, so they survive a round trip.
' Every contract class also raises PropertyChanged only when a setter stores a different value:
' arrays and strings are compared by reference, and numbers and dates by value.
Option Strict On
Option Explicit On


Namespace Services.ProfileService
    
    ''' <summary>
    ''' The DataContract Name and Namespace must match the names the service uses on the wire, or
    ''' DataContractSerializer will not map its payload onto this class. In code that also imports
    ''' System.Data, the name DataSet becomes ambiguous and has to be qualified.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DataSet", [Namespace]:="http://www.mimelor.com/schemas/entities/"),  _
     System.SerializableAttribute()>  _
    Public Class DataSet
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized because ExtensionDataObject is not marked Serializable, so the binary
        ''' formatter would throw on it; data-contract round-tripping still keeps it through
        ''' IExtensibleDataObject.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the binary formatter read older payloads that lack this field,
        ''' leaving it Nothing instead of throwing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EntitiesField() As ProfileData
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SessionIDField As Long
        
        ''' <summary>
        ''' Holds members the service sent that this contract does not declare, so writing the
        ''' object back to the service returns them unchanged instead of dropping them.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' DataContractSerializer sets this during deserialization with any unknown
                ' members. Unlike the data members, it raises no PropertyChanged.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name given, the wire name is the property name, so renaming the property breaks
        ''' the contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Entities() As ProfileData()
            Get
                Return Me.EntitiesField
            End Get
            Set
                ' The check is by reference, so changing items inside the same array raises no
                ' PropertyChanged; assign a new array to notify listeners.
                If (Object.ReferenceEquals(Me.EntitiesField, value) <> true) Then
                    ' The field is assigned before the event is raised, so a handler that reads
                    ' Entities already sees the new array.
                    Me.EntitiesField = value
                    Me.RaisePropertyChanged("Entities")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' If the service omits this member, the field keeps its default of 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SessionID() As Long
            Get
                Return Me.SessionIDField
            End Get
            Set
                ' Long uses value equality, so assigning the current value raises no event.
                If (Me.SessionIDField.Equals(value) <> true) Then
                    Me.SessionIDField = value
                    Me.RaisePropertyChanged("SessionID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously inside the setter, on the thread that made the assignment,
        ''' after the field already holds the new value.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters can call this with no
        ''' null check.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A new PropertyChangedEventArgs is built for each change. The name passed must match
            ' the property name exactly (for example "Entities") for bound controls to refresh
            ' that property.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' EntityFault inherits ExtensionData, the PropertyChanged event and RaisePropertyChanged from
    ''' WelriVelBaseFault, so its setters notify through the base class's event. It uses the same
    ''' contract namespace as the other fault types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntityFault", [Namespace]:="http://www.mimelor.com/schemas/faults/")>  _
    Public Class EntityFault
        Inherits WelriVelBaseFault
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateTimeField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExceptionsField() As WSExceptionInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceField As String
        
        ''' <summary>
        ''' If the service omits TermID it stays 0, so a received 0 cannot be told apart from a
        ''' missing value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TermIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserField As String
        
        ''' <summary>
        ''' Brackets are needed because DateTime is also the name of a Visual Basic type. If the
        ''' member is absent, the value stays Date.MinValue.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property [DateTime]() As Date
            Get
                Return Me.DateTimeField
            End Get
            Set
                ' Date.Equals compares only the tick count. A value with the same ticks but a
                ' different Kind counts as equal, so it is not stored and raises no event.
                If (Me.DateTimeField.Equals(value) <> true) Then
                    Me.DateTimeField = value
                    Me.RaisePropertyChanged("DateTime")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each entry describes one failure; Nothing or an empty array means the service listed
        ''' none.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Exceptions() As WSExceptionInfo()
            Get
                Return Me.ExceptionsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ExceptionsField, value) <> true) Then
                    Me.ExceptionsField = value
                    Me.RaisePropertyChanged("Exceptions")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' With no IsRequired setting, a missing Source member leaves the property Nothing rather
        ''' than failing deserialization.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Source() As String
            Get
                Return Me.SourceField
            End Get
            Set
                ' Strings are compared by reference, so an equal string held in a different
                ' instance still raises PropertyChanged.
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
                ' ReferenceEquals(Nothing, Nothing) is True, so assigning Nothing to a property
                ' that already holds Nothing raises no event.
                If (Object.ReferenceEquals(Me.UserField, value) <> true) Then
                    Me.UserField = value
                    Me.RaisePropertyChanged("User")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' KnownType(EntityFault) lets the serializer accept an EntityFault payload wherever this base
    ''' type is declared. Without it, such payloads fail to deserialize. The Message member is
    ''' shared by every derived fault.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="WelriVelBaseFault", [Namespace]:="http://www.mimelor.com/schemas/faults/"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(EntityFault))>  _
    Public Class WelriVelBaseFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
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
        Public Property Message() As String
            Get
                Return Me.MessageField
            End Get
            Set
                ' Same change rule as the other string properties: a different string instance
                ' with equal text still counts as a change.
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic allows RaiseEvent only in the class that declares the event. EntityFault
        ''' therefore raises this event through the Protected RaisePropertyChanged below, and
        ''' subscribers attached here receive EntityFault's changes too.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Each instance is one entry in EntityFault.Exceptions. The class does not derive from the
    ''' fault base, so it declares its own ExtensionData and PropertyChanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="WSExceptionInfo", [Namespace]:="http://www.mimelor.com/schemas/faults/")>  _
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
        
        ''' <summary>
        ''' This TermID belongs to a single exception entry. It is separate from the TermID on the
        ''' EntityFault that holds the entry, and it also defaults to 0 when absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TermIDField As Integer
        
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
                ' PropertyName may be Nothing when the service sends no property name with the
                ' entry.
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
                If (Me.TermIDField.Equals(value) <> true) Then
                    Me.TermIDField = value
                    Me.RaisePropertyChanged("TermID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Each client instance wraps one channel, which ClientBase creates on first use of Channel and
    ''' reuses for every later call on that instance. ClientBase implements IDisposable, Close and
    ''' Abort, and the client should be closed, or aborted if closing throws, once the caller is
    ''' done with it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ProfileClient
        Inherits System.ServiceModel.ClientBase(Of BrimeDor.Office.Client.Services.ProfileService.Profile)
        Implements BrimeDor.Office.Client.Services.ProfileService.Profile
        
        ''' <summary>
        ''' Reads the only client endpoint in the config for this contract; it throws if there is
        ''' none or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            ' The name selects a client endpoint by its name attribute in configuration.
            ' ClientBase throws if no endpoint with that name exists for this contract.
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The remoteAddress string replaces the address from the named endpoint configuration;
        ''' binding and behaviors still come from the config.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Works like the string overload, but an EndpointAddress can also carry an identity and
        ''' address headers along with the URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no config file. The caller supplies both the binding and the address.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function Create(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) As BrimeDor.Office.Client.Services.ProfileService.ProfileData Implements BrimeDor.Office.Client.Services.ProfileService.Profile.Create
            ' The call blocks until the reply arrives or the binding's send timeout expires. The
            ' result is a freshly deserialized ProfileData, not the instance passed in. Errors
            ' reported by the service surface as exceptions thrown from this call.
            Return MyBase.Channel.Create(data)
        End Function
        
        Public Function Retrieve(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) As BrimeDor.Office.Client.Services.ProfileService.ProfileData Implements BrimeDor.Office.Client.Services.ProfileService.Profile.Retrieve
            ' As with Create, the caller gets a new object built from the reply. Changes made
            ' later to the argument do not affect it.
            Return MyBase.Channel.Retrieve(data)
        End Function
        
        ''' <summary>
        ''' Returns nothing, so success is known only when no exception is thrown.
        ''' </summary>
        Public Sub Update(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) Implements BrimeDor.Office.Client.Services.ProfileService.Profile.Update
            MyBase.Channel.Update(data)
        End Sub
        
        Public Sub Delete(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) Implements BrimeDor.Office.Client.Services.ProfileService.Profile.Delete
            ' Like Update, Delete returns nothing, so a call that returns without throwing is the
            ' only sign that the operation succeeded.
            MyBase.Channel.Delete(data)
        End Sub
        
        Public Function OpenNew(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) As BrimeDor.Office.Client.Services.ProfileService.ProfileData Implements BrimeDor.Office.Client.Services.ProfileService.Profile.OpenNew
            ' The returned ProfileData is whatever the service sends back for the argument. Its
            ' ExtensionData keeps any members this contract does not declare.
            Return MyBase.Channel.OpenNew(data)
        End Function
        
        Public Function Validate(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) As BrimeDor.Office.Client.Services.ProfileService.ProfileData Implements BrimeDor.Office.Client.Services.ProfileService.Profile.Validate
            ' Validate returns a ProfileData rather than a flag, so any outcome of validation has
            ' to be read from the returned object or from a thrown exception.
            Return MyBase.Channel.Validate(data)
        End Function
        
        Public Function Save(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) As BrimeDor.Office.Client.Services.ProfileService.ProfileData Implements BrimeDor.Office.Client.Services.ProfileService.Profile.Save
            ' Save passes the argument through the same channel as the other operations, so it
            ' shares that client's connection and timeouts.
            Return MyBase.Channel.Save(data)
        End Function
        
        ''' <summary>
        ''' Returns a DataSet whose Entities may be Nothing or empty when no profile matches;
        ''' SessionID is whatever the service sent, or 0 if it sent none.
        ''' </summary>
        Public Function RetrieveSet(ByVal data As BrimeDor.Office.Client.Services.ProfileService.RetrieveCriteria) As BrimeDor.Office.Client.Services.ProfileService.DataSet Implements BrimeDor.Office.Client.Services.ProfileService.Profile.RetrieveSet
            ' RetrieveSet takes a RetrieveCriteria instead of a ProfileData, and is the only
            ' operation here that can return several profiles at once, inside DataSet.Entities.
            Return MyBase.Channel.RetrieveSet(data)
        End Function
    End Class
End Namespace
