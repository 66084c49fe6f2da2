' Shared helpers for file and folder work. They read and write whole files as bytes or text,
' append to a trace log, build and clean temporary file names, and test whether a folder can be
' written. They also copy a file into the user's roaming application data folder when the
' application settings allow it. Most readers and writers wrap a FileStream and close both in a
' Finally block, so the handle is released even when the operation fails. The class has only a
' private constructor, so every member is called through the type.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Security.Permissions
Imports System.Security
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml

Namespace Utils


  Public NotInheritable Class FileUtil
    Private Const SETTING_FILENAME As String = "BrimeDor.Office.Settings.xml"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Reads the whole file into one array sized from the stream length; FileShare.ReadWrite lets
    ''' other processes keep the file open for writing. A file longer than Int32.MaxValue bytes
    ''' makes Convert.ToInt32 throw OverflowException, and an empty file gives an empty array.
    ''' </summary>
    Public Shared Function ReadFileAsBytes(ByVal filename As String) As Byte()
      Dim byteFile As Byte() = Nothing

      Dim objFileStream As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
      Dim objReader As New BinaryReader(objFileStream)
      byteFile = Nothing

      Try
        ReDim byteFile(Convert.ToInt32(objFileStream.Length) - 1)
        objReader.Read(byteFile, 0, byteFile.Length)
      Finally
        objReader.Close()
        objFileStream.Close()
      End Try
      Return byteFile
    End Function

    Public Shared Function ReadFileAsString(ByVal filename As String) As String
      Try
        Return FileUtil.ReadFileAsString(filename, Encoding.UTF8)
      Catch ex As Exception
        ' Rethrows as a plain Exception carrying only the message, so callers lose the original
        ' type, such as FileNotFoundException.
        Throw New Exception(ex.Message)
      End Try
    End Function

    Public Shared Function ReadFileAsString(ByVal filename As String, ByVal encoding As Encoding) As String

      Dim objFileStream As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
      Dim objReader As New StreamReader(objFileStream, encoding)
      Dim fileContent As String = Nothing

      Try
        fileContent = objReader.ReadToEnd()
      Finally
        objReader.Close()
        objFileStream.Close()
      End Try

      Return fileContent
    End Function

    ''' <summary>
    ''' Deletes any existing file, then writes a String as UTF-8 text or treats anything else as a
    ''' Byte array. Returns False instead of throwing on any failure, including content of another
    ''' type, which fails the cast.
    ''' </summary>
    Public Shared Function CreateFile(ByVal filename As String, ByVal content As Object) As Boolean
      Try
        FileUtil.DeleteFile(filename)
        If TypeOf content Is String Then
          FileUtil.WriteStringFile(filename, CType(content, String))
        Else
          FileUtil.WriteByteFile(filename, CType(content, Byte()))
        End If
        Return True
      Catch ex As Exception
        Return False
      End Try
    End Function

    ''' <summary>
    ''' Like the two-argument overload, except the encoding applies to String content; Byte array
    ''' content is written unchanged.
    ''' </summary>
    Public Shared Function CreateFile(ByVal filename As String, ByVal content As Object, ByVal encoding As Encoding) As Boolean

      Try
        FileUtil.DeleteFile(filename)
        If TypeOf content Is String Then
          FileUtil.WriteStringFile(filename, CType(content, String), encoding)
        Else
          FileUtil.WriteByteFile(filename, CType(content, Byte()))
        End If
        Return True
      Catch ex As Exception
        Return False
      End Try

    End Function

    Public Shared Function WriteStringFile(ByVal filename As String, ByVal fileContent As String) As Boolean
      Return FileUtil.WriteStringFile(filename, fileContent, Encoding.UTF8)
    End Function

    ''' <summary>
    ''' FileMode.Create truncates an existing file. GetBytes adds no byte-order mark, so the file
    ''' holds only the encoded text. Returns True or throws.
    ''' </summary>
    Public Shared Function WriteStringFile(ByVal filename As String, ByVal fileContent As String, ByVal encoding As Encoding) As Boolean

      Dim myencoding As Encoding = encoding
      Dim objFileStream As New FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
      Dim objWriter As New BinaryWriter(objFileStream)
      Try
        objWriter.Write(myencoding.GetBytes(fileContent))
      Finally
        objWriter.Close()
        objFileStream.Close()
      End Try
      Return True
    End Function

    ''' <summary>
    ''' Replaces any existing file with exactly the given bytes; FileMode.Create truncates it first.
    ''' </summary>
    Public Shared Function WriteByteFile(ByVal filename As String, ByVal content As Byte()) As Boolean

      Dim objFileStream As New FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
      Dim objWriter As New BinaryWriter(objFileStream)
      Try
        objWriter.Write(content)
      Finally
        objWriter.Close()
        objFileStream.Close()
      End Try
      Return True

    End Function

    ''' <summary>
    ''' Writes the bytes one at a time, seeks back and reads them again to compare; a mismatch is
    ''' only reported on the console. The stream must be readable and seekable, and a stream longer
    ''' than the content makes the comparison index past the array and throw.
    ''' </summary>
    Private Shared Sub WriteByteFile(ByVal fs As FileStream, ByVal content As Byte())
      Try
        Dim i As Integer
        Dim j As Integer
        For i = 0 To content.Length - 1
          fs.WriteByte(content(i))
        Next

        fs.Seek(0, SeekOrigin.Begin)

        For j = 0 To CInt(fs.Length) - 1
          If (content(j) <> fs.ReadByte()) Then
            Console.WriteLine("Error writing data")
          End If
        Next
      Catch ex As Exception
        Throw New Exception("Private Sub WriteByteFile: " + ex.Message)
      End Try

    End Sub

    ''' <summary>
    ''' Appends to the given file only when Dir finds it already existing; an empty or unmatched
    ''' name sends the entry to SOITraceLog.txt on the desktop instead.
    ''' </summary>
    Public Shared Function WriteLogFile(ByVal fileContent As String, Optional ByVal filename As String = "") As Boolean
      Dim fullPathName As String = filename
      Dim desktopDirectory As String

      If String.IsNullOrEmpty(Dir(fullPathName)) OrElse String.IsNullOrEmpty(fullPathName) Then
        desktopDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        If Not desktopDirectory.EndsWith("\"c) Then
          desktopDirectory &= "\"
        End If
        fullPathName = Path.Combine(desktopDirectory, "SOITraceLog.txt")
      End If

      Dim myencoding As Encoding = Encoding.UTF8
      Dim objFileStream As New FileStream(fullPathName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
      Dim objWriter As New BinaryWriter(objFileStream)
      Try
        ' Each entry is preceded by two line breaks. A write failure is shown in a message box,
        ' and the method still returns True.
        Dim logText As String = vbCrLf & vbCrLf & fileContent
        objWriter.Write(myencoding.GetBytes(logText))
      Catch ex As Exception
        MessageBox.Show("ex.Message: " & ex.Message)
      Finally
        objWriter.Close()
        objFileStream.Close()
      End Try
      Return True
    End Function

    ''' <summary>
    ''' An empty name throws ArgumentNullException, while Nothing fails earlier on Length. A file
    ''' that does not exist is ignored.
    ''' </summary>
    Public Shared Sub DeleteFile(ByVal filename As String)
      If filename.Length = 0 Then
        Throw New ArgumentNullException("filename")
      End If
      If File.Exists(filename) Then
        File.Delete(filename)
      End If

    End Sub

    ''' <summary>
    ''' Removes each character from Path.GetInvalidFileNameChars; on Windows "a:b?.txt" becomes
    ''' "ab.txt". Nothing or empty input gives an empty string.
    ''' </summary>
    Public Shared Function StripInvalidFileNameCharacters(ByVal filename As String) As String
      If (String.IsNullOrEmpty(filename)) Then
        Return String.Empty
      End If

      Dim invalidChars As Char() = Path.GetInvalidFileNameChars()
      Dim invalid As String

      For Each invalid In invalidChars
        filename = filename.Replace(invalid, "")
      Next
      Return filename
    End Function

    ''' <summary>
    ''' GetExtension includes the dot, so a length of 2 to 5 means 1 to 4 characters after it.
    ''' ".docx" passes, while ".jpeg2" and a name without an extension fail.
    ''' </summary>
    Public Shared Function HasValidFileExtension(ByVal filename As String) As Boolean
      If (Not String.IsNullOrEmpty(filename)) Then
        Dim fileExtension As String = Path.GetExtension(filename)
        If fileExtension.Length < 2 OrElse fileExtension.Length > 5 Then
          Return False
        End If
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' A plain case-sensitive substring test against the application temp directory, so the same
    ''' path in different case or with other separators is not recognised.
    ''' </summary>
    Public Shared Function IsFileSaveInUserTemporaryFolder(ByVal FullFilePathWithFilename As String) As Boolean
      If String.IsNullOrEmpty(FullFilePathWithFilename) Then Return False

      Return FullFilePathWithFilename.Contains(ApplicationRuntime.ApplicationTempDirectory)
    End Function

    ''' <summary>
    ''' A backslash is added before combining when missing; a Nothing FilePath throws
    ''' NullReferenceException.
    ''' </summary>
    Public Shared Function IsFileSaveInUserTemporaryFolder(ByVal FilePath As String, ByVal FileName As String) As Boolean

      If Not FilePath.EndsWith("\"c) Then
        FilePath &= "\"c
      End If

      Dim fullFilePathWithFileName = System.IO.Path.Combine(FilePath, FileName)
      Return FileUtil.IsFileSaveInUserTemporaryFolder(fullFilePathWithFileName)

    End Function

    ''' <summary>
    ''' Copies filePath\fileName into a fixed subfolder of the user's roaming application data. This
    ''' happens only when a settings file exists and its OA_UseRoamingFolder value allows it. The
    ''' settings file in the application data directory is preferred over the one in common
    ''' application data, and with neither nothing is copied. Any failure becomes a plain Exception
    ''' with a fixed message.
    ''' </summary>
    Public Shared Sub UpdateRoamingFolder(ByVal filePath As String, ByVal fileName As String)

      Try
        Dim roamingSettingfilePath As String
        Dim settingsAppDataPath As String
        Dim updateRoamingFolderSettings As New XmlDocument()
        Dim settingsXmlPath As String = Nothing
        Dim useRoamingFolder As Boolean = False

        Dim localApplicationDataPath As String = ApplicationRuntime.ApplicationDataDirectory
        Dim commonApplicationDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        commonApplicationDataPath = Path.Combine(commonApplicationDataPath, "Calvetro Synergy Enterprise\Client")

        Dim appDataSettingsXmlPath As String = Path.Combine(localApplicationDataPath, SETTING_FILENAME)
        Dim alUserSettingsXmlPath As String = Path.Combine(commonApplicationDataPath, SETTING_FILENAME)


        If File.Exists(appDataSettingsXmlPath) Then
          settingsXmlPath = appDataSettingsXmlPath
        ElseIf File.Exists(alUserSettingsXmlPath) Then
          settingsXmlPath = alUserSettingsXmlPath
        Else
          Return
        End If

        'read settings.xml file.
        If Not String.IsNullOrEmpty(settingsXmlPath) Then
          updateRoamingFolderSettings.Load(settingsXmlPath)

          Dim xmlNode As XmlNode = updateRoamingFolderSettings.DocumentElement.SelectSingleNode("sd[@n='OA_UseRoamingFolder']/v")

          ' Without the setting, the folder is not used.
          Dim xmlNodeText As String = If(xmlNode Is Nothing, CStr(useRoamingFolder), xmlNode.InnerText)
          ' An empty value does not stop the copy. A value that is not a Boolean string makes
          ' CType throw, which ends in the generic exception below. So copying goes ahead when the
          ' value is True or empty.
          If (Not String.IsNullOrEmpty(xmlNodeText)) AndAlso (Not CType(xmlNodeText, Boolean)) Then
            Return
          End If
        End If

        If String.IsNullOrEmpty(filePath) OrElse String.IsNullOrEmpty(fileName) Then
          Return
        End If

        roamingSettingfilePath = Path.Combine(filePath, fileName)
        If Not File.Exists(roamingSettingfilePath) Then
          Return
        End If

        settingsAppDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        settingsAppDataPath = Path.Combine(settingsAppDataPath, "Calvetro Synergy Enterprise\Client")

        If Not Directory.Exists(settingsAppDataPath) Then
          Directory.CreateDirectory(settingsAppDataPath)
        End If

        Dim roamingSettingsXmlFilePath As String = settingsAppDataPath & "\" & fileName
        'If setting file is not present in RoamingApplication data path of user then copy current setting 
        'file from current filepath to RoamingApplicationd data path of user. 
        'If file is present only copy file. if the file in Application settings is modified later than the one 
        'at the RoamingApplicationsettings path.
        If Not File.Exists(roamingSettingsXmlFilePath) Then
          ' The copy runs only when the roaming copy is missing or older than the source, so an
          ' unchanged file is not copied again.
          File.Copy(roamingSettingfilePath, roamingSettingsXmlFilePath)
        ElseIf (File.GetLastWriteTime(roamingSettingfilePath) > File.GetLastWriteTime(roamingSettingsXmlFilePath)) Then
          File.Copy(roamingSettingfilePath, roamingSettingsXmlFilePath, True)
        End If

      Catch ex As Exception
        Throw New Exception("Unable to update configuration files to roaming folder.")
      End Try

    End Sub

    ''' <summary>
    ''' GetTempFileName creates an empty file and returns its path, so the file already exists when
    ''' this returns.
    ''' </summary>
    Public Shared Function GetTemporaryFileName() As String
      Dim tempFilename As String = ""

      tempFilename = My.Computer.FileSystem.GetTempFileName()
      Return tempFilename

    End Function

    ''' <summary>
    ''' Cuts the last four characters, the .tmp extension; the empty .tmp file created by the call
    ''' is left in place.
    ''' </summary>
    Public Shared Function GetTemporaryFileNameWithoutExtension() As String

      Dim tempFilename As String = ""
      tempFilename = My.Computer.FileSystem.GetTempFileName()
      tempFilename = tempFilename.Remove(tempFilename.Length - 4)
      Return tempFilename

    End Function

    ''' <summary>
    ''' The N format gives 32 hex digits without dashes, and GetTempPath ends with a separator, so
    ''' plain concatenation gives a full path. No file is created.
    ''' </summary>
    Public Shared Function GetTemporaryGUIDFileNameWithoutExtension() As String

      Try
        Dim tempFilename As String = ""
        Dim tempPath As String = Path.GetTempPath()
        Dim strUniqueID As String
        strUniqueID = System.Guid.NewGuid().ToString("N")
        tempFilename = tempPath & strUniqueID
        Return tempFilename
      Catch ex As Exception
        Throw New Exception("Unable to get file name without extension GUID based: " & ex.Message)
      End Try

    End Function


    ''' <summary>
    ''' Uses VB Dir enumeration: the first call takes the pattern, and each argument-less Dir()
    ''' returns the next match as a bare file name, so the directory is added back before deleting.
    ''' An empty temp directory path deletes nothing.
    ''' </summary>
    Public Shared Sub DeleteTemporaryFiles(ByVal searchPattern As String)

      Try
        Dim tempDir As String = ApplicationRuntime.ApplicationTempDirectory
        If (Not String.IsNullOrEmpty(tempDir)) Then
          Dim currentFile As String = Dir(Path.Combine(tempDir, searchPattern))
          While (Not String.IsNullOrEmpty(currentFile))
            FileUtil.DeleteFile(Path.Combine(tempDir, currentFile))
            currentFile = Dir()
          End While
        End If
      Catch ex As Exception
        Throw New Exception("Public Sub DeleteTempFiles: " + ex.Message)
      End Try

    End Sub

    ''' <summary>
    ''' Returns True only when this call created the directory; False means it already existed.
    ''' </summary>
    Public Shared Function CreateDirectory(ByVal path As String) As Boolean
      If Not Directory.Exists(path) Then
        Directory.CreateDirectory(path)
        Return True
      Else
        Return False
      End If
    End Function

    ''' <summary>
    ''' A missing directory is created as a side effect. An existing one is tested by writing and
    ''' deleting a randomly named empty file, and any exception gives False.
    ''' </summary>
    Public Shared Function CheckWriteAccess(ByVal path As String) As Boolean

      If Not Directory.Exists(path) Then
        Try
          ' Directory does not exist, attempt to create it.
          Directory.CreateDirectory(path)
          ' If we got this far, the directory now exists and we have write access.
          Return True
        Catch ex As Exception
          ' Unable to create directory.
          Return False
        End Try
      Else
        Try
          ' Write and remove a file: a permission demand succeeds under full trust whatever the
          ' folder allows.
          Dim probe As String = System.IO.Path.Combine(path, System.IO.Path.GetRandomFileName())
          File.WriteAllText(probe, String.Empty)
          File.Delete(probe)
          Return True
        Catch ex As Exception
          ' Permission to write to directory denied or disk is read-only.
          Return False
        End Try
      End If
    End Function

  End Class

End Namespace
