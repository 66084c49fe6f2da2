' Keeps per-folder auto-save state in two XML files in the application data directory. The first
' file holds the folder list with enabled flags, which this dictionary itself holds in memory. The
' second file holds each folder's save parameters. Load reads only the list; the parameters are
' read lazily through LoadDocumentData on the first use of Data, which also logs in first. Save
' writes either file or both. Both files store XMLDataItem key/data lists written and read by
' Serializer through XmlSerializer.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.OfficeModel.DocumentModel.DocumentHelper
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.Exceptions
''' <summary>
''' Maps a folder EntryID to its enabled flag; a second dictionary holds save parameters under the
''' same keys.
''' </summary>
Public Class FolderSetting
    Inherits Dictionary(Of String, Boolean)

    Private Const SETTING_FILENAME As String = "BrimeDor.Office.FolderSettings.xml"
    Private Const LIST_FILENAME As String = "BrimeDor.Office.FolderList.xml"
    ''' <summary>
    ''' Nothing until Data is first read or written, at which point LoadDocumentData creates it.
    ''' </summary>
    Private settings As Dictionary(Of String, SaveDocumentParameters)

    Friend Sub New()
        MyBase.New()
    End Sub

    Public Overloads Sub Save(ByVal Mode As SettingFiles)
        Dim appPath As String = ApplicationRuntime.ApplicationDataDirectory
        Dim listFilePath As String = Path.Combine(appPath, LIST_FILENAME)
        Dim folderList As New List(Of FolderItem)
        Dim settingFilePath As String = Path.Combine(appPath, SETTING_FILENAME)
        Dim settingList As New List(Of SaveParameterItem)

        ' Writing the Settings file needs the settings dictionary loaded and holding an entry for
        ' every flag key, because each key is looked up there.
        For Each ID As String In Keys
            If Mode = SettingFiles.Both Or Mode = SettingFiles.FolderList Then folderList.Add(New FolderItem(ID, Me(ID)))
            If Mode = SettingFiles.Both Or Mode = SettingFiles.Settings Then settingList.Add(New SaveParameterItem(ID, settings(ID)))
        Next

        ' Each file is rewritten whole, since Serializer opens it with FileMode.Create.
        If Mode = SettingFiles.Both Or Mode = SettingFiles.FolderList Then Serializer.Serialize(folderList, listFilePath)
        If Mode = SettingFiles.Both Or Mode = SettingFiles.Settings Then Serializer.Serialize(settingList, settingFilePath)
    End Sub

    Public Sub LoadDocumentData()
        Dim settingFilePath As String = Path.Combine(ApplicationRuntime.ApplicationDataDirectory, SETTING_FILENAME)
        ' The login runs before the file check, so it happens even when no parameter file exists.
        DocumentController.LoginForTemplate(New OutlookUIHelper)
        settings = New Dictionary(Of String, SaveDocumentParameters)
        ' Without a file, settings stays empty, and Data's getter then throws
        ' LoadFolderSettingException for every folder.
        If Not File.Exists(settingFilePath) Then Exit Sub
        Dim list As New List(Of SaveParameterItem)
        list = CType(Serializer.DeSerialize(list.GetType, settingFilePath), List(Of SaveParameterItem))

        For Each setting As SaveParameterItem In list
            settings.Add(setting.Key, setting.Data)
        Next
    End Sub

    ''' <summary>
    ''' There are three outcomes: a missing file gives an empty set, a readable file gives its
    ''' entries, and any read or parse error gives Nothing, which callers must check.
    ''' </summary>
    Public Shared Shadows Function Load() As FolderSetting
        Dim appPath As String = ApplicationRuntime.ApplicationDataDirectory
        Dim listFilePath As String = Path.Combine(appPath, LIST_FILENAME)

        If Not File.Exists(listFilePath) Then Return New FolderSetting

        Try
            Dim setting As New FolderSetting
            Dim list As New List(Of FolderItem)
            list = CType(Serializer.DeSerialize(list.GetType, listFilePath), List(Of FolderItem))

            For Each folder As FolderItem In list
                ' A duplicate folder ID in the file makes Add throw, so the whole load returns
                ' Nothing.
                setting.Add(folder.Key, folder.Data)
            Next

            Return setting
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This is the default property, so Setting(id) reads the flag. An unknown ID reads as False
    ''' instead of throwing, and assigning to an unknown ID adds it.
    ''' </summary>
    Default Public Shadows Property Enable(ByVal FolderID As String) As Boolean
        Get
            Return Me.ContainsKey(FolderID) AndAlso MyBase.Item(FolderID)
        End Get
        Set(ByVal value As Boolean)
            If ContainsKey(FolderID) Then
                MyBase.Item(FolderID) = value
            Else
                Add(FolderID, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Triggers the lazy load on first use. The getter throws LoadFolderSettingException for a
    ''' folder with no stored parameters, while the setter adds or replaces the entry.
    ''' </summary>
    Public Property Data(ByVal FolderID As String) As SaveDocumentParameters
        Get
            If IsNothing(settings) Then LoadDocumentData()
            If settings.ContainsKey(FolderID) Then Return settings(FolderID)
            Throw New LoadFolderSettingException
        End Get
        Set(ByVal value As SaveDocumentParameters)
            If IsNothing(settings) Then LoadDocumentData()
            If settings.ContainsKey(FolderID) Then
                settings(FolderID) = value
            Else
                settings.Add(FolderID, value)
            End If
        End Set
    End Property

End Class


''' <summary>
''' A key/data pair written as an Item element by XmlSerializer through its public fields.
''' XmlSerializer needs the parameterless constructor to rebuild objects.
''' </summary>
<Serializable()> _
<XmlType("Item")> _
Public Class XMLDataItem(Of TKey, TData)
    Public Sub New()

    End Sub

    Public Sub New(ByVal KeyValue As TKey, ByVal DataValue As TData)
        Key = KeyValue
        Data = DataValue
    End Sub

    Public Key As TKey
    Public Data As TData
End Class
''' <summary>
''' These closed subclasses give XmlSerializer concrete types for the lists of folder flags and save
''' parameters.
''' </summary>
Public Class FolderItem
    Inherits XMLDataItem(Of String, Boolean)
    Public Sub New(ByVal FolderID As String, ByVal Enabled As Boolean)
        MyBase.New(FolderID, Enabled)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class

Public Class SaveParameterItem
    Inherits XMLDataItem(Of String, SaveDocumentParameters)


    Public Sub New(ByVal FolderID As String, ByVal DocData As SaveDocumentParameters)
        MyBase.New(FolderID, DocData)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub


End Class


Public Class Serializer
    Public Shared Sub Serialize(ByVal obj As Object, ByVal Filename As String)
        ' FileMode.Create replaces any earlier content; the text is written as UTF-8.
        Dim stream As Stream = File.Open(Filename, FileMode.Create)
        Dim writer As StreamWriter = New StreamWriter(stream, System.Text.Encoding.UTF8)
        Try
            Dim serializer As New XmlSerializer(obj.GetType())
            serializer.Serialize(writer, obj)
        Finally
            stream.Close()
            stream.Dispose()
        End Try
    End Sub
    Public Shared Function DeSerialize(ByVal ObjectType As Type, ByVal Filename As String) As Object
        ' The callers above check File.Exists first, so this plain Exception is raised only if the
        ' file vanishes in between.
        If Not File.Exists(Filename) Then Throw New Exception("file not found!")
        Dim stream As Stream = File.Open(Filename, FileMode.Open)
        Try
            Dim serializer As New XmlSerializer(ObjectType)
            Return CType(serializer.Deserialize(stream), Object)
        Catch
            Throw
        Finally
            stream.Close()
            stream.Dispose()
        End Try
    End Function
End Class
