' Stand-in for the document server: how it keeps the service contracts' records on disk and
' reads its seed data. Not the real server.
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>Records of 002's data contracts, one XML file each, under the data folder.</summary>
Public Class RecordStore
    Private ReadOnly _root As String

    Public Sub New(ByVal root As String)
        _root = root
    End Sub

    Public Function PathOf(ByVal ParamArray parts As String()) As String
        Return Path.Combine({_root}.Concat(parts).ToArray())
    End Function

    Public Sub Save(Of T)(ByVal record As T, ByVal ParamArray parts As String())
        Dim fileName As String = PathOf(parts)
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        Using writer As XmlWriter = XmlWriter.Create(fileName, New XmlWriterSettings With {.Indent = True})
            Serializer(Of T)().WriteObject(writer, record)
        End Using
    End Sub

    ''' <summary>The record in the file, or Nothing when there is none.</summary>
    Public Function Load(Of T)(ByVal ParamArray parts As String()) As T
        Dim fileName As String = PathOf(parts)
        If Not File.Exists(fileName) Then Return Nothing
        Using reader As XmlReader = XmlReader.Create(fileName)
            Return DirectCast(Serializer(Of T)().ReadObject(reader), T)
        End Using
    End Function

    Private Shared Function Serializer(Of T)() As DataContractSerializer
        Return New DataContractSerializer(GetType(T), {GetType(Byte())})
    End Function
End Class

''' <summary>
''' Reads and writes the Entity* members (EntityString, EntityInteger, ...) of any data contract
''' by name, so that records are filled from seed XML attributes and merged member by member.
''' </summary>
Public Module Entities

    Public Function Members(ByVal recordType As Type) As IEnumerable(Of PropertyInfo)
        Return recordType.GetProperties().Where(Function(p) p.PropertyType.Name.StartsWith("Entity") AndAlso p.PropertyType.IsValueType)
    End Function

    ''' <summary>The member's Value, or Nothing when the record or member is missing.</summary>
    Public Function ValueOf(ByVal record As Object, ByVal name As String) As Object
        If record Is Nothing Then Return Nothing
        Dim member As PropertyInfo = record.GetType().GetProperty(name)
        If member Is Nothing Then Return Nothing
        Return member.GetValue(record, Nothing).Value
    End Function

    Public Function IsDirty(ByVal record As Object, ByVal name As String) As Boolean
        Return CBool(record.GetType().GetProperty(name).GetValue(record, Nothing).IsDirty)
    End Function

    ''' <summary>Sets the member's Value, converted to its type; IsDirty stays False.</summary>
    Public Sub SetValue(ByVal record As Object, ByVal name As String, ByVal value As Object)
        Dim member As PropertyInfo = record.GetType().GetProperty(name)
        Dim entity As ValueType = DirectCast(Activator.CreateInstance(member.PropertyType), ValueType)
        Dim valueMember As PropertyInfo = member.PropertyType.GetProperty("Value")
        entity.GetType().GetProperty("IsNothing").SetValue(entity, value Is Nothing, Nothing)
        valueMember.SetValue(entity, Convert(value, valueMember.PropertyType), Nothing)
        member.SetValue(record, entity, Nothing)
    End Sub

    Private Function Convert(ByVal value As Object, ByVal target As Type) As Object
        If value Is Nothing OrElse target.IsInstanceOfType(value) Then Return value
        Dim text As String = value.ToString()
        If target Is GetType(Guid) Then Return If(text = "", Guid.Empty, New Guid(text))
        If target Is GetType(Date) Then Return Date.Parse(text, Globalization.CultureInfo.InvariantCulture)
        If target Is GetType(Object) Then Return text
        If text = "" AndAlso target.IsValueType Then Return Activator.CreateInstance(target)
        Return System.Convert.ChangeType(text, target, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A new record whose members are the element's attributes of the same name.</summary>
    Public Function FromElement(Of T As New)(ByVal element As XElement) As T
        Dim record As New T()
        For Each attribute As XAttribute In element.Attributes()
            If record.GetType().GetProperty(attribute.Name.LocalName) IsNot Nothing Then SetValue(record, attribute.Name.LocalName, attribute.Value)
        Next
        Return record
    End Function

    ''' <summary>Copies the members that the client marked dirty from changes onto record.</summary>
    Public Sub Merge(ByVal record As Object, ByVal changes As Object)
        For Each member As PropertyInfo In Members(record.GetType())
            If IsDirty(changes, member.Name) Then SetValue(record, member.Name, ValueOf(changes, member.Name))
        Next
    End Sub

    ''' <summary>True when the member holds no value (Nothing, "" or an empty Guid).</summary>
    Public Function IsEmpty(ByVal value As Object) As Boolean
        Return value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "") OrElse
            (TypeOf value Is Guid AndAlso DirectCast(value, Guid) = Guid.Empty)
    End Function

End Module
