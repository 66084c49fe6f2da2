Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Root object for the per-application home file, read and written with XmlSerializer.
''' </summary>
<Serializable()> _
Public Class HomeInfo
	Private _OfficeWrapper As OfficeWrapper

	''' <summary>
	''' Runtime only: never written, and Nothing after a load.
	''' </summary>
	<XmlIgnore()> _
	Public Property OfficeWrapper() As OfficeWrapper
		Get
			Return _OfficeWrapper
		End Get
		Set(value As OfficeWrapper)
			_OfficeWrapper = value
		End Set
	End Property

	''' <summary>
	''' Must start non-null because the read-only property is filled in place during
	''' deserialization, in document order, which is display order.
	''' </summary>
	Private _HomeItems As ArrayList = New ArrayList()
	<XmlElement(GetType(HomeItemInfo), ElementName:="homelink")> _
	Public ReadOnly Property HomeItems() As ArrayList
		Get
			Return _HomeItems
		End Get
	End Property

	Private _HomeItemsByKey As Hashtable
	<XmlIgnore()> _
	Public ReadOnly Property HomeItems(ByVal key As String) As HomeItemInfo
		Get
			' Built once on first use; later changes to HomeItems are not reflected. Keys are
			' trimmed here but the lookup key is not. A Nothing LinkKey trims to "", and of
			' several items without a key the last one is kept under "".
			If IsNothing(_HomeItemsByKey) Then
				_HomeItemsByKey = New Hashtable
				For Each hmItem As HomeItemInfo In Me.HomeItems
					_HomeItemsByKey(Trim(hmItem.LinkKey)) = hmItem
				Next hmItem
			End If
			Return DirectCast(_HomeItemsByKey(key), HomeItemInfo)
		End Get
	End Property

	Public Shared Function LoadHomeConfiguration(ByVal officeWrapper As OfficeWrapper) As HomeInfo
		' See also http://www.theserverside.net/tt/articles/showarticle.tss?id=DotNetXMLSerialization
		Dim stmReader As StreamReader = Nothing
		Try
			' Check if Home XML file
			Dim homeFile As String = HomeXMLFileInclPath(officeWrapper)
			' Both a missing file and any read or parse error give Nothing.
			If IO.File.Exists(homeFile) Then
				stmReader = New StreamReader(homeFile)
				Dim serializer As New XmlSerializer(GetType(HomeInfo))
				Dim objDeserialized As HomeInfo
				Dim readerSettings As New XmlReaderSettings()
				' With DTDs prohibited and no resolver, a file containing a DOCTYPE fails to
				' load and yields Nothing.
				readerSettings.DtdProcessing = DtdProcessing.Prohibit
				readerSettings.XmlResolver = Nothing
				Using xmlReader As XmlReader = XmlReader.Create(stmReader, readerSettings)
					objDeserialized = DirectCast(serializer.Deserialize(xmlReader), HomeInfo)
				End Using

				Return objDeserialized
			Else
				Return Nothing
			End If
		Catch ex As Exception

		Finally
			If Not IsNothing(stmReader) Then
				stmReader.Close()
			End If
		End Try
		Return Nothing
	End Function

	Public Shared Sub GenerateHomeXMLInfo(ByVal hI As HomeInfo, ByVal officeWrapper As OfficeWrapper)
		Dim fileWriter As TextWriter = Nothing
		Try
			'Output the XML in an XML file
			If BrimeDor.Office.Client.Utils.FileUtil.CheckWriteAccess(BrimeDor.Office.Client.ApplicationRuntime.ApplicationDataDirectory) Then
				fileWriter = New StreamWriter(HomeXMLFileInclPath(officeWrapper))
				Dim serializer As New XmlSerializer(GetType(HomeInfo))
				serializer.Serialize(fileWriter, hI)
				fileWriter.Close()
			End If
		Catch ex As Exception

		Finally
			If Not IsNothing(fileWriter) Then
				fileWriter.Close()
			End If
		End Try
	End Sub

	''' <summary>
	''' Returns the directory plus a backslash and a per-application file name, for example
	''' "C:\Data" becomes "C:\Data\BrimeDor.Office.Home_Word.xml". With no wrapper or an
	''' unrecognised application, only the directory is returned; with no directory, the result
	''' is empty.
	''' </summary>
	Public Shared Function HomeXMLFileInclPath(ByVal officeWrapper As OfficeWrapper) As String
		Dim resultString As String
		resultString = BrimeDor.Office.Client.ApplicationRuntime.ApplicationDataDirectory

		If Len(resultString) > 0 Then
			If Not resultString.EndsWith("\") Then
				resultString = resultString + "\"
			End If

			If Not IsNothing(officeWrapper) AndAlso Not IsNothing(officeWrapper.OfficeApplication) Then
				If officeWrapper.IsWord Then
					resultString = resultString + "BrimeDor.Office.Home_Word.xml"
				ElseIf officeWrapper.IsOutlook Then
					resultString = resultString + "BrimeDor.Office.Home_Outlook.xml"
				ElseIf officeWrapper.IsExcel Then
					resultString = resultString + "BrimeDor.Office.Home_Excel.xml"
				ElseIf officeWrapper.IsPowerPoint Then
					resultString = resultString + "BrimeDor.Office.Home_PowerPoint.xml"
				End If
			End If
		End If
		Return resultString
	End Function

End Class
