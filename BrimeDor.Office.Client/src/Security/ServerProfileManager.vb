' Keeps a set of server profiles, each a web address plus user credentials, and stores them in an
' encrypted file in the application data directory. ServerProfileCollection turns the profiles
' into a fixed ServerProfiles XML layout and back, writing only those flagged IsPersist.
' ServerProfileManager serializes that XML and encrypts it with a key and initial vector made from
' GUIDs. It writes key, cipher, a three-digit checksum and vector as one string. Load reverses
' this layout, checks the checksum, decrypts and deserializes, and deletes the file if any step
' fails.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.Client.Security.Cryptography
Namespace Security

  ''' <summary>
  ''' Keyed by each profile's web address; it supplies its own XML form so the password, which User
  ''' keeps in a non-public property, can be written and read.
  ''' </summary>
  Public Class ServerProfileCollection
    Inherits Collections.NamedCollection(Of ServerProfileSetting)
    Implements IXmlSerializable

    Public Sub New()
    End Sub

    Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
      Return Nothing
    End Function

    ''' <summary>
    ''' Expects the layout WriteXml produces: a ServerProfiles element holding ServerProfile
    ''' elements whose children come in the order WebAddress, UserName, Password, DomainName. Each
    ''' profile read is added with IsPersist True, so a later Save writes it back. Without a
    ''' ServerProfiles element the collection stays empty.
    ''' </summary>
    Public Sub ReadXml(reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
      Dim serverProfileWebAddress As String = String.Empty
      Dim userName As String = String.Empty
      Dim userPassword As String = String.Empty
      Dim userDomain As String = String.Empty

      reader.Read()
      If reader.MoveToContent() = XmlNodeType.Element AndAlso reader.LocalName = "ServerProfiles" Then
        reader.Read()
        While reader.MoveToContent() = XmlNodeType.Element AndAlso reader.LocalName = "ServerProfile"
          reader.Read()
          If reader.MoveToContent() = XmlNodeType.Element AndAlso reader.LocalName = "WebAddress" Then
            serverProfileWebAddress = reader.ReadString()
          End If
          reader.Read()
          If reader.MoveToContent() = XmlNodeType.Element AndAlso reader.LocalName = "UserName" Then
            userName = reader.ReadString()
          End If
          reader.Read()
          If reader.MoveToContent() = XmlNodeType.Element AndAlso reader.LocalName = "Password" Then
            userPassword = reader.ReadString()
          End If
          reader.Read()
          If reader.MoveToContent() = XmlNodeType.Element AndAlso reader.LocalName = "DomainName" Then
            userDomain = reader.ReadString()
          End If
          ' The web address becomes the collection key, so two profiles with the same address make
          ' Add throw ArgumentException.
          Me.Add(New ServerProfileSetting With {
                 .Name = serverProfileWebAddress,
                 .User = New User(userName, userPassword, userDomain),
                 .IsPersist = True
                 })
          ' These two reads move past the end of the DomainName and ServerProfile elements before
          ' the loop tests for another ServerProfile.
          reader.Read()
          reader.Read()
        End While
      End If

    End Sub

    ''' <summary>
    ''' Writes nothing when the collection is empty or no profile has IsPersist set; ReadXml then
    ''' finds no ServerProfiles element and yields an empty collection.
    ''' </summary>
    Public Sub WriteXml(writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml
      If Items.Count = 0 Then
        Return
      End If

      Dim persist = False
      For Each serverSetting As ServerProfileSetting In Items
        If serverSetting.IsPersist Then
          persist = True
          Exit For
        End If
      Next

      If persist Then
        ' Password is looked up among User's non-public instance properties; GetValue then reads
        ' it from each profile that is written.
        Dim t = GetType(User)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim Password = t.GetProperty("Password", flags)

        writer.WriteStartElement("ServerProfiles")
        For Each serverSetting As ServerProfileSetting In Items
          If serverSetting.IsPersist Then
            writer.WriteStartElement("ServerProfile")
            writer.WriteElementString("WebAddress", serverSetting.Name)
            writer.WriteElementString("UserName", serverSetting.User.UserName)
            writer.WriteElementString("Password", DirectCast(Password.GetValue(serverSetting.User, Nothing), String))
            writer.WriteElementString("DomainName", serverSetting.User.DomainName)
            writer.WriteEndElement()
          End If
        Next
        writer.WriteEndElement()
      End If

    End Sub


  End Class
  Public Class ServerProfileManager
    Private Const FILE_SERVERPROFILES As String = "BrimeDor.Office.ServerProfiles.db"
    Private _serverProfiles As ServerProfileCollection
    ''' <summary>
    ''' Initial vector and key in GUID text form. They are empty until Load reads them from the file
    ''' or Save creates them, and are reused by every later Save on this instance.
    ''' </summary>
    Private _initialVector As String
    Private _key As String

    ''' <summary>
    ''' The getter creates an empty collection when none is set, so it does not return Nothing.
    ''' </summary>
    Public Property ServerProfiles As ServerProfileCollection
      Get
        If _serverProfiles Is Nothing Then
          _serverProfiles = New ServerProfileCollection()
        End If
        Return _serverProfiles
      End Get
      Set
        _serverProfiles = value
      End Set
    End Property

    ''' <summary>
    ''' Checks that the folder can be written, which also creates it if missing. It then serializes
    ''' the collection to UTF-8 XML text, encrypts it and writes one string to the file. Any
    ''' failure, including the access check, surfaces as a plain Exception with a fixed message.
    ''' </summary>
    Public Sub Save()
      Try
        Dim fullPath As String = Path.Combine(ApplicationRuntime.ApplicationDataDirectory, FILE_SERVERPROFILES)

        If Not FileUtil.CheckWriteAccess(ApplicationRuntime.ApplicationDataDirectory) Then _
          Throw New DirectoryNotFoundException("Not able to access user application data directory")


        ' Serialize the given profile
        Dim serializer As New XmlSerializer(GetType(ServerProfileCollection))
        Dim strWriter As New XmlUtil.StringWriterWithEncoding(Encoding.UTF8)
        serializer.Serialize(strWriter, _serverProfiles)

        ' If the serialized profile has contend
        ' Encrypt and save the profile to the disk
        If strWriter.ToString.Length > 0 Then

          Dim objWriter As StreamWriter = Nothing
          Try
            ' Wrap in a try/catch to prevent file locking
            objWriter = New StreamWriter(fullPath)
            ' Encrypt the string and write the cipher to the file

            If String.IsNullOrEmpty(_initialVector) Then _
              _initialVector = Guid.NewGuid().ToString()
            ' A GUID string is 36 characters, 32 hex digits and four dashes, so each part stripped
            ' below is 32 characters long, which Load relies on.
            If String.IsNullOrEmpty(_key) Then _
              _key = Guid.NewGuid().ToString()

            Dim checkSumCrypted As String = CalculateCheckSum(_initialVector, _key)
            Dim cipher As String = Crypt.Encrypt(strWriter.ToString(), _initialVector, _key)
            ' File layout: 32 key characters, the cipher text, 3 checksum digits, then 32 vector
            ' characters. A 100-character cipher gives a 167-character file.
            cipher = StripSpecialCharactersFromGUID(_key) + cipher + checkSumCrypted + StripSpecialCharactersFromGUID(_initialVector)
            objWriter.Write(cipher)

          Catch
            Throw New IOException("Not able to write BrimeDor.Office.ServerProfiles.db file")
          Finally
            If (objWriter IsNot Nothing) Then
              objWriter.Close()
            End If

            ' Runs even when the write failed, copying the file to the roaming folder if the
            ' settings enable it.
            FileUtil.UpdateRoamingFolder(ApplicationRuntime.ApplicationDataDirectory, FILE_SERVERPROFILES)

          End Try

        End If
      Catch ex As Exception
        Throw New Exception("Not able to write BrimeDor.Office.ServerProfiles.db file")
      End Try

    End Sub

    ''' <summary>
    ''' A missing file leaves the current profiles untouched. Otherwise the stored string is split,
    ''' the checksum compared, the cipher decrypted and the XML deserialized into a new collection.
    ''' Any failure marks the file corrupted, deletes it and raises FileLoadException.
    ''' </summary>
    Public Sub Load()
      Try
        Dim fullpath As String = Path.Combine(ApplicationRuntime.ApplicationDataDirectory, FILE_SERVERPROFILES)
        Dim serverProfileIsCorrupted As Boolean
        ' If file exist read first line
        If (File.Exists(fullpath)) Then
          Dim objReader As StreamReader = Nothing
          Try
            ' Read encrypted text
            objReader = New StreamReader(fullpath, Encoding.UTF8)

            Dim doc As New XmlDocument

            Dim rawCipher As String = objReader.ReadToEnd()

            Dim temp As String = rawCipher
            ' For a 167-character file, Len minus 34 is 133, so the checksum is positions 133 to
            ' 135, the vector is positions 136 to 167 and the key is positions 1 to 32.
            Dim cipherChecksum = Mid(temp, Len(temp) - 34, 3)
            _initialVector = FormatStrippedGuidString(Right(temp, 32))
            _key = FormatStrippedGuidString(Left(temp, 32))

            If cipherChecksum <> CalculateCheckSum(_initialVector, _key) Then _
              Throw New InvalidDataException("Invalid file content")

            ' The cipher starts at position 33 and is Len minus 67 (32 + 3 + 32) long; for 167
            ' characters that is positions 33 to 132.
            rawCipher = Mid(temp, 33, Len(rawCipher) - 67)
            ' Decrypt the xml file.
            doc.LoadXml(Crypt.Decrypt(rawCipher, _initialVector, _key))

            If doc IsNot Nothing Then
              Dim serializer As New XmlSerializer(GetType(ServerProfileCollection))
              ' The document's OuterXml is read back through a StringReader; decrypted text that
              ' is not well-formed XML has already failed at LoadXml.
              _serverProfiles = CType(serializer.Deserialize(New StringReader(doc.OuterXml)), ServerProfileCollection)
            End If
          Catch ex As Exception
            serverProfileIsCorrupted = True
            Throw New FileLoadException("Not able to load BrimeDor.Office.ServerProfiles.db file")
          Finally
            If objReader IsNot Nothing Then
              objReader.Close()
            End If

            ' The file is deleted after the reader is closed, so the open handle does not block
            ' the delete; the next Save writes a fresh file.
            If serverProfileIsCorrupted Then
              FileUtil.DeleteFile(fullpath)
            End If

          End Try
        End If
      Catch ex As Exception
        Throw New FileLoadException("Not able to load BrimeDor.Office.ServerProfiles.db file")
      End Try
    End Sub


    ''' <summary>
    ''' Removes the dashes, turning a 36-character GUID string into 32 characters.
    ''' </summary>
    Private Function StripSpecialCharactersFromGUID(ByVal guid As String) As String
      Dim result As String = Replace(guid, "-", "")

      Return result
    End Function


    ''' <summary>
    ''' Reverses the stripping. Input must be 32 characters or ArgumentException is thrown, and
    ''' dashes go after characters 8, 12, 16 and 20, restoring the 8-4-4-4-12 GUID form.
    ''' </summary>
    Private Function FormatStrippedGuidString(ByVal guid As String) As String
      Dim currentChar As String

      Dim length As Integer = guid.Length
      Dim result As String = String.Empty
      Dim pattern As String = "[a-fA-F0-9]"

      If guid.Length <> 32 OrElse Not Regex.IsMatch(guid, pattern) Then
        Throw New ArgumentException("Invalid guid string value")
      End If

      For counter As Integer = 1 To length
        currentChar = Mid(guid, counter, 1)
        result &= currentChar

        Select Case counter
          Case 8, 12, 16, 20
            result &= "-"
        End Select
      Next

      Return result
    End Function

    ''' <summary>
    ''' Adds the two hex digits at positions 10 and 11 of each GUID string, the first pair of its
    ''' second group, and pads the sum to three digits. Each pair is 0 to 255, so the sum fits. For
    ''' example, pairs 3a and 0f give 58 + 15 = 73, written "073". A pair that fails to parse ends
    ''' the sum at its current value instead of throwing.
    ''' </summary>
    Private Function CalculateCheckSum(ByVal initialVector As String, ByVal key As String) As String
      Dim returnValue As Integer = 0
      Try
        returnValue += Convert.ToInt32("0x" + Mid(initialVector, 10, 2), 16)
        returnValue += Convert.ToInt32("0x" + Mid(key, 10, 2), 16)
      Catch ex As Exception

      End Try

      Return returnValue.ToString.PadLeft(3, "0"c)
    End Function

  End Class

End Namespace
