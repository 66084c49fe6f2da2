' Keeps a name-to-value map of per-user preferences in memory and persists it as XML in the
' application data directory. The constructor resolves the file path and loads the file, so the
' map is never Nothing afterwards. The two default indexers read with a caller-supplied fallback
' and add or overwrite entries in memory. Nothing reaches disk until Save serializes the whole
' map, writes the file and refreshes its roaming copy.
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.ApplicationRuntime
Imports BrimeDor.Office.Client.Globalization
Imports TermManager = BrimeDor.Office.Client.Globalization.TermManager
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

Namespace Personalization

    ''' <summary>
    ''' Per-user local preferences kept in BrimeDor.Office.LocalSettings.xml. The file is read once
    ''' at construction and written only by Save.
    ''' </summary>
    Friend Class LocalProfileManager
        ''' <summary>
        ''' Holds every preference keyed by name and is replaced as a whole by Load and Reset.
        ''' </summary>
        Private _settings As SettingDataCollection
        Private _settingsFullFileName As String

        Public Sub New()
            Me.Initialize()
        End Sub

        ''' <summary>
        ''' A key that was never set returns defaultValue; for example, Setting("Zoom", 100) gives
        ''' 100 until some value is stored under "Zoom".
        ''' </summary>
        Default Friend ReadOnly Property Setting(ByVal key As String, ByVal defaultValue As Object) As Object
            Get
                Dim data As SettingData = Nothing

                If _settings.Contains(key) Then
                    data = _settings.Item(key)
                End If

                If data Is Nothing Then
                    Return defaultValue
                Else
                    Return data.Value
                End If
            End Get
        End Property

        Default Friend WriteOnly Property Setting(ByVal key As String) As Object
            Set(ByVal value As Object)

                ' Contains is checked first because adding a key that already exists to the keyed
                ' collection throws.
                If _settings.Contains(key) Then
                    _settings.Item(key).Value = value
                Else
                    _settings.Add(key, value)
                End If

            End Set
        End Property


        ''' <summary>
        ''' Reset all default setttings to current application
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub Reset()
            ' Only the in-memory map is cleared. Save skips an empty map, so the file on disk
            ' keeps its old contents until a new setting is added and saved.
            Me._settings = New SettingDataCollection
        End Sub

        Friend Sub Save()
            If Me._settings IsNot Nothing AndAlso Me._settings.Count > 0 Then
                Try
                    Dim xmlDoc As New XmlDocument
                    ' Loading the serialized text into an XmlDocument means it is parsed before
                    ' anything is written. Any failure here or in the write is caught and ignored.
                    xmlDoc.LoadXml(SettingDataHelper.SerializeSetting(Me._settings))
                    xmlDoc.Save(Me._settingsFullFileName)
                    Utils.FileUtil.UpdateRoamingFolder(ApplicationRuntime.ApplicationDataDirectory, "BrimeDor.Office.LocalSettings.xml")
                Catch ex As Exception

                End Try
            End If

        End Sub

        Private Sub Initialize()
            Dim settingFolder = ApplicationRuntime.ApplicationDataDirectory
            _settingsFullFileName = settingFolder & "\BrimeDor.Office.LocalSettings.xml"

            Me.Load()
        End Sub

        Private Sub Load()
            ' A missing file, or any read or deserialization failure below, leaves an empty map
            ' rather than Nothing, so the indexers never hit a null collection.
            If System.IO.File.Exists(Me._settingsFullFileName) Then
                Dim textContent As String
                Dim reader As StreamReader = Nothing
                Try
                    reader = New StreamReader(Me._settingsFullFileName)
                    textContent = reader.ReadToEnd()
                    Me._settings = SettingDataHelper.DeserializeSetting(textContent)
                Catch ex As Exception
                    Me._settings = New SettingDataCollection
                Finally
                    ' The reader is closed even when deserialization throws, so the file handle is
                    ' released on every path.
                    If reader IsNot Nothing Then
                        reader.Close()
                    End If
                End Try
            Else
                Me._settings = New SettingDataCollection
            End If
        End Sub

    End Class
End Namespace
