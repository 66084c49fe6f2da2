' Holds one set of template defaults: a setting type, a template type, a key property name and
' value, and a free-form bag of further properties. It is built empty from the two types, or
' parsed from XML in the shared sd/sdc format, and ToXML writes it back in that same format. The
' four fixed fields travel as reserved OA-prefixed entries alongside the bag entries, so parsing
' and writing must agree on those reserved names.
Imports System.Xml.Serialization

Namespace Personalization
    Public Class ProfileDefaultSettings
        Private _SettingType As OfficeSettingType
        Private _TemplateType As QuickSaveDefaultType
        Private _KeyPropName As String
        Private _KeyPropValue As String
        ''' <summary>
        ''' Holds every entry other than the four reserved names and is never Nothing after either
        ''' constructor.
        ''' </summary>
        Private _Props As Dictionary(Of String, Object)

        Public Sub New(ByVal xml As String)
            LoadFromXML(xml)
        End Sub

        Public Sub New(ByVal TemplateSettingType As OfficeSettingType, ByVal TemplateType As QuickSaveDefaultType)
            Me._SettingType = TemplateSettingType
            Me._TemplateType = TemplateType
            Me._Props = New Dictionary(Of String, Object)
        End Sub

        Public Property TemplateSettingType() As OfficeSettingType
            Get
                Return _SettingType
            End Get
            Set(ByVal value As OfficeSettingType)
                _SettingType = value
            End Set
        End Property

        Public Property TemplateType() As QuickSaveDefaultType
            Get
                Return _TemplateType
            End Get
            Set(ByVal value As QuickSaveDefaultType)
                _TemplateType = value
            End Set
        End Property

        Public Property KeyPropName() As String
            Get
                Return _KeyPropName
            End Get
            Set(ByVal value As String)
                _KeyPropName = value
            End Set
        End Property

        Public Property KeyPropValue() As String
            Get
                Return _KeyPropValue
            End Get
            Set(ByVal value As String)
                _KeyPropValue = value
            End Set
        End Property

        Public ReadOnly Property Props() As Dictionary(Of String, Object)
            Get
                Return _Props
            End Get
        End Property


        ''' <summary>
        ''' Reading a name that is not present throws KeyNotFoundException, while assigning a value
        ''' adds or replaces the entry.
        ''' </summary>
        Public Property Props(ByVal FieldName As String) As Object
            Get
                Return _Props(FieldName)
            End Get
            Set(ByVal value As Object)
                _Props(FieldName) = value
            End Set
        End Property

        ''' <summary>
        ''' Uses the same serialization path as SettingDataHelper.SerializeSetting, applied to the
        ''' collection that GetPropertyDataCollection builds.
        ''' </summary>
        Public Function ToXML() As String
            Dim oSerializer As New XmlSerializer(GetType(SettingDataCollection))
            Dim oMemoryStream As New IO.MemoryStream
            Dim oXmlWriter = New Xml.XmlTextWriter(oMemoryStream, System.Text.Encoding.UTF8)
            oSerializer.Serialize(oXmlWriter, GetPropertyDataCollection())
            oMemoryStream.Seek(0, IO.SeekOrigin.[Begin])
            Dim sw = New IO.StreamReader(oMemoryStream)
            Dim retVal = sw.ReadToEnd()
            oXmlWriter.Close()
            Return retVal
        End Function

        Private Sub LoadFromXML(ByVal xml As String)
            Dim data As Personalization.SettingDataCollection = Personalization.SettingDataHelper.DeserializeSetting(xml)
            _Props = New Dictionary(Of String, Object)
            ' Reserved names fill the typed fields, and any other entry is copied into the bag
            ' with its deserialized value.
            For Each p As Personalization.SettingData In data
                Select Case p.Name
                    Case "OAOfficeSettingType"
                        ' ToXML stores the enums as Integer values, so this value arrives as a
                        ' number such as 2 and becomes the string "2". Enum.Parse accepts that
                        ' numeric string.
                        Me._SettingType = CType(System.Enum.Parse(GetType(OfficeSettingType), CType(data("OAOfficeSettingType").Value, String)), OfficeSettingType)
                    Case "OAQuickSaveDefaultType"
                        Me._TemplateType = CType(System.Enum.Parse(GetType(QuickSaveDefaultType), CType(data("OAQuickSaveDefaultType").Value, String)), QuickSaveDefaultType)
                    Case "OAKeyPropName"
                        Me._KeyPropName = CType(data("OAKeyPropName").Value, String)
                    Case "OAKeyPropValue"
                        Me._KeyPropValue = CType(data("OAKeyPropValue").Value, String)
                    Case Else
                        Me._Props.Add(p.Name, p.Value)
                End Select
            Next
        End Sub

        ''' <summary>
        ''' Reserved entries go in first. If the bag also holds one of those names, the second Add
        ''' throws ArgumentException for the duplicate key.
        ''' </summary>
        Private Function GetPropertyDataCollection() As SettingDataCollection
            Dim xmlDoc As New SettingDataCollection
            ' Written as Integer rather than as the enum, so the XML carries a plain number that
            ' LoadFromXML can parse back.
            xmlDoc.Add("OAOfficeSettingType", CInt(Me._SettingType))
            xmlDoc.Add("OAQuickSaveDefaultType", CInt(Me._TemplateType))
            xmlDoc.Add("OAKeyPropName", Me._KeyPropName)
            xmlDoc.Add("OAKeyPropValue", Me._KeyPropValue)
            For Each p As KeyValuePair(Of String, Object) In Me._Props
                xmlDoc.Add(p.Key, p.Value)
            Next

            Return xmlDoc
        End Function

    End Class
End Namespace
