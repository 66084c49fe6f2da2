' Declares the data contracts that carry a search and its answer, the detail of a service error,
' and the proxy that sends the DocumentAttachment operations. A caller fills a RetrieveCriteria
' with a FilterQuery of QueryProperty conditions, passes it to RetrieveSet, and reads the matching
' records from Entities of the returned DataSet. The proxy is built from a binding and an address
' given in code, and each of its methods passes its argument straight to the channel, so faults
' and communication errors reach the caller unchanged.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace Services.DocumentAttachmentService

    ''' <summary>
    ''' Query sent to RetrieveSet: the entity to search and the conditions its records must meet.
    ''' The same shape stands in the other service namespaces.
    ''' </summary>
    <DataContract(Name:="RetrieveCriteria", [Namespace]:="http://schemas.vendor.example/entities/"), Serializable()>
    Public Class RetrieveCriteria
        ''' <summary>
        ''' Each DataMember uses its property name as its wire name, so renaming a property here
        ''' changes the message and the service no longer matches the member.
        ''' </summary>
        <DataMember()> Public Property BatchSize As Long
        <DataMember()> Public Property EntityName As String
        <DataMember()> Public Property FilterQuery As FilterQuery
        <DataMember()> Public Property SessionId As Long
    End Class

    ''' <summary>All Properties conditions must hold for a record to be returned.</summary>
    <DataContract(Name:="FilterQuery", [Namespace]:="http://schemas.vendor.example/entities/"), Serializable()>
    Public Class FilterQuery
        <DataMember()> Public Property Properties As QueryProperty()
    End Class

    ''' <summary>One condition: PropertyName Operation PropertyValue, for example DocumentID = {guid}.</summary>
    <DataContract(Name:="QueryProperty", [Namespace]:="http://schemas.vendor.example/entities/"), Serializable(),
     KnownType(GetType(Guid))>
    Public Class QueryProperty
        <DataMember()> Public Property Operation As String
        <DataMember()> Public Property PropertyName As String
        ''' <summary>
        ''' PropertyValue is typed Object, so the serializer writes its runtime type with it. A Guid
        ''' works because KnownType lists it, and primitives such as Integer or String are known
        ''' already, but any other type fails when the message is serialized.
        ''' </summary>
        <DataMember()> Public Property PropertyValue As Object
    End Class

    ''' <summary>The records RetrieveSet found.</summary>
    <DataContract(Name:="DataSet", [Namespace]:="http://schemas.vendor.example/entities/"), Serializable()>
    Public Class DataSet
        ''' <summary>
        ''' Entities is left as Nothing, not an empty array, when the message omits the member, so
        ''' check it before iterating.
        ''' </summary>
        <DataMember()> Public Property Entities As DocumentAttachmentData()
        <DataMember()> Public Property SessionID As Long
    End Class

    ''' <summary>One error that an EntityFault carries.</summary>
    <DataContract(Name:="WSExceptionInfo", [Namespace]:="http://schemas.vendor.example/faults/"), Serializable()>
    Public Class WSExceptionInfo
        <DataMember()> Public Property Message As String
        <DataMember()> Public Property Name As String
        <DataMember()> Public Property PropertyName As String
        <DataMember()> Public Property TermID As Integer
    End Class

    ''' <summary>Typed proxy for the DocumentAttachment contract.</summary>
    Public Class DocumentAttachmentClient
        Inherits System.ServiceModel.ClientBase(Of DocumentAttachment)
        Implements DocumentAttachment

        ''' <summary>
        ''' Only this constructor is declared, so the binding and address must come from code. The
        ''' contract's ConfigurationName is not used to find an endpoint in configuration when the
        ''' client is built this way.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        Public Function Create(ByVal data As DocumentAttachmentData) As DocumentAttachmentData Implements DocumentAttachment.Create
            ' Channel is opened on first use. If a call faults the channel, later calls through
            ' the same client fail, so a new client instance is needed.
            Return MyBase.Channel.Create(data)
        End Function

        Public Function Retrieve(ByVal data As DocumentAttachmentData) As DocumentAttachmentData Implements DocumentAttachment.Retrieve
            Return MyBase.Channel.Retrieve(data)
        End Function

        Public Sub Update(ByVal data As DocumentAttachmentData) Implements DocumentAttachment.Update
            ' Update and Delete return nothing, yet each still waits for the service's reply
            ' before it returns.
            MyBase.Channel.Update(data)
        End Sub

        Public Sub Delete(ByVal data As DocumentAttachmentData) Implements DocumentAttachment.Delete
            MyBase.Channel.Delete(data)
        End Sub

        Public Function OpenNew(ByVal data As DocumentAttachmentData) As DocumentAttachmentData Implements DocumentAttachment.OpenNew
            Return MyBase.Channel.OpenNew(data)
        End Function

        Public Function Validate(ByVal data As DocumentAttachmentData) As DocumentAttachmentData Implements DocumentAttachment.Validate
            Return MyBase.Channel.Validate(data)
        End Function

        Public Function Save(ByVal data As DocumentAttachmentData) As DocumentAttachmentData Implements DocumentAttachment.Save
            Return MyBase.Channel.Save(data)
        End Function

        Public Function RetrieveSet(ByVal data As RetrieveCriteria) As DataSet Implements DocumentAttachment.RetrieveSet
            ' The criteria are sent as given; no default batch size or session is filled in before
            ' the call.
            Return MyBase.Channel.RetrieveSet(data)
        End Function
    End Class

End Namespace
