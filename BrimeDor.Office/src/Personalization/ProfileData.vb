' Defines the XML shape shared by all the settings files: a root sdc element holding sd items,
' each with its name in the n attribute and its value in a v element. SettingDataCollection
' indexes items by Name, and SettingDataHelper turns a whole collection into UTF-8 XML text and
' back.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

Namespace Personalization

    <Serializable(), XmlTypeAttribute("sd")> _
    Public Class SettingData
        Private _name As String
        Private _value As Object

        <XmlAttributeAttribute("n")> _
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' The value is typed as Object so that XmlSerializer records the runtime type of a
        ''' primitive value, and an Integer or String comes back as the same type.
        ''' </summary>
        <XmlElementAttribute("v")> _
        Public Property Value() As Object
            Get
                Return _value
            End Get
            Set(ByVal Value As Object)
                _value = Value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            _name = name
            _value = value
        End Sub
    End Class

    <System.Serializable(), XmlRootAttribute("sdc")> _
    Public Class SettingDataCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, SettingData)


        ''' <summary>
        ''' The key is read from Name when an item is inserted, and changing Name afterwards does
        ''' not re-key it. A duplicate name throws ArgumentException, including during
        ''' deserialization.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As SettingData) As String
            Return item.Name
        End Function

        ''' <summary>
        ''' Wraps the pair in a new SettingData. Callers check Contains first to avoid the
        ''' duplicate-key exception.
        ''' </summary>
        Public Overloads Sub Add(ByVal key As String, ByVal value As Object)
            MyBase.Add(New SettingData(key, value))
        End Sub
    End Class


    Public Class SettingDataHelper

        Public Shared Function SerializeSetting(ByVal data As SettingDataCollection) As String
            Dim oSerializer As New XmlSerializer(GetType(SettingDataCollection))
            Dim oMemoryStream As New MemoryStream
            Dim oXmlWriter = New Xml.XmlTextWriter(oMemoryStream, System.Text.Encoding.UTF8)
            oSerializer.Serialize(oXmlWriter, data)
            ' The stream is rewound so the reader starts at the XML declaration the serializer
            ' wrote, not at the end of the stream.
            oMemoryStream.Seek(0, SeekOrigin.Begin)
            Dim sw = New StreamReader(oMemoryStream)
            Dim xmlOutput As String = sw.ReadToEnd()
            oXmlWriter.Close()
            Return xmlOutput
        End Function

        Public Shared Function DeserializeSetting(ByVal xmlString As String) As SettingDataCollection
            Dim serializer As New XmlSerializer(GetType(SettingDataCollection))

            Dim xmlReader = New StringReader(xmlString)

            ' Malformed XML, or a root other than sdc, makes Deserialize throw;
            ' LocalProfileManager.Load catches this case.
            Dim r = CType(serializer.Deserialize(xmlReader), SettingDataCollection)
            xmlReader.Close()

            Return r
        End Function

    End Class
End Namespace
