' Data contracts for a RetrieveSet query: RetrieveCriteria carries an entity name, a batch size
' and a session id, and holds a FilterQuery whose array of QueryProperty entries each pairs a
' property name, an operation string and a value.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace Services.RequestService

    ''' <summary>
    ''' Query sent to the Request contract's RetrieveSet, in the shape the other service
    ''' namespaces use.
    ''' </summary>
    <DataContract(Name:="RetrieveCriteria", [Namespace]:="http://www.vendor.example/schemas/entities/"), Serializable()>
    Public Class RetrieveCriteria
        <DataMember()> Public Property BatchSize As Long
        <DataMember()> Public Property EntityName As String
        <DataMember()> Public Property FilterQuery As FilterQuery
        <DataMember()> Public Property SessionId As Long
    End Class

    <DataContract(Name:="FilterQuery", [Namespace]:="http://www.vendor.example/schemas/entities/"), Serializable()>
    Public Class FilterQuery
        <DataMember()> Public Property Properties As QueryProperty()
    End Class

    <DataContract(Name:="QueryProperty", [Namespace]:="http://www.vendor.example/schemas/entities/"), Serializable(),
     KnownType(GetType(Guid))>
    Public Class QueryProperty
        <DataMember()> Public Property Operation As String
        <DataMember()> Public Property PropertyName As String
        ''' <summary>
        ''' Declared as Object, so the serializer accepts only known types here; the KnownType
        ''' attribute on this class adds Guid so that Guid values can be sent.
        ''' </summary>
        <DataMember()> Public Property PropertyValue As Object
    End Class

End Namespace
