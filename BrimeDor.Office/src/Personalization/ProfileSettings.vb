' Wraps a SettingDataCollection as a name-to-value map, with an optional fallback on read and
' add-or-replace on write. ProfileManager keeps its merged settings in one instance and uses
' InternalData to serialize or merge them. ToXML and CopyFrom convert to the shared sd/sdc XML
' format and from other collections.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text

Namespace Personalization

    Public Class ProfileSettings
        Private _Setting As SettingDataCollection

        Public Sub New()
            _Setting = New SettingDataCollection
        End Sub

        ''' <summary>
        ''' Keeps the passed collection itself, so changes made through either reference are seen by
        ''' both.
        ''' </summary>
        Public Sub New(ByVal Values As SettingDataCollection)
            _Setting = Values
        End Sub

        ''' <summary>
        ''' Reading a missing name returns DefaultValue, which is Nothing when omitted. Writing adds
        ''' or overwrites, so the keyed collection never receives a duplicate key.
        ''' </summary>
        Public Default Property Setting(ByVal SettingName As String, Optional ByVal DefaultValue As Object = Nothing) As Object
            Get

                If _Setting.Contains(SettingName) Then
                    Return _Setting.Item(SettingName).Value
                Else
                    Return DefaultValue
                End If


            End Get

            Set(ByVal value As Object)

                If _Setting.Contains(SettingName) Then
                    _Setting.Item(SettingName).Value = value
                Else
                    _Setting.Add(SettingName, value)
                End If

            End Set
        End Property

        Friend ReadOnly Property InternalData() As SettingDataCollection
            Get
                Return _Setting
            End Get
        End Property

        Public Function ToXML() As String
            Dim oSerializer As New XmlSerializer(GetType(SettingDataCollection))
            Dim oMemoryStream As New MemoryStream
            Dim oStreamReader As StreamReader
            Dim oXmlWriter = New XmlTextWriter(oMemoryStream, System.Text.Encoding.UTF8)
            oSerializer.Serialize(oXmlWriter, _Setting)
            oStreamReader = New StreamReader(oMemoryStream)
            ' The reader is created before the rewind but reads only after it, so it starts at the
            ' beginning of the serialized text.
            oMemoryStream.Seek(0, SeekOrigin.Begin)
            Dim xmlOutput As String = oStreamReader.ReadToEnd()
            oXmlWriter.Close()
            oStreamReader.Close()
            Return xmlOutput
        End Function

        ''' <summary>
        ''' Each entry is re-added as a new SettingData, so later writes here do not alter the
        ''' source items. The values themselves are shared, not copied.
        ''' </summary>
        Friend Sub CopyFrom(ByVal Values As SettingDataCollection)

            _Setting = New SettingDataCollection
            ' replace/add new data into _settingUser. 
            For Each p As SettingData In Values
                _Setting.Add(p.Name, p.Value)
            Next

        End Sub
    End Class
End Namespace
