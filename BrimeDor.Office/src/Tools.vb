' Shared helper code for an Office add-in. It keeps per-server lists of recently used document and
' request types in local XML files and posts each updated list back to the server. It switches
' ribbon controls on or off, and shows or hides them, either directly or by rewriting the Office
' Quick Access Toolbar (.qat) file for the active item. It asks the server about documents and
' requests through XMLDownload.aspx query strings. Check-in and check-out answers go into shared
' fields, so IsAllowToCheckIn, IsAllowToCheckOut and CheckOutErrorMessage only mean something
' after CheckOutDocument, IsDocumentExist or UpdateDocumentCheckInCheckOutStatus has run. The
' shared fields xmlURL, Xml, XmlList, node, controlName and sb are scratch space that each call
' overwrites.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Xml
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.ControlHelper
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.Personalization
Imports Microsoft.Office.Tools
Imports System.Text
Imports Microsoft.Office.Tools.Ribbon
Imports System.IO
Imports System.Web

''' <summary>
''' Every member is Shared, so the class is used without an instance and all of its fields hold one
''' process-wide state.
''' </summary>
Public Class Tools

#Region "Variables"

	''' <summary>
	''' Maximum length of each per-server recent document type list; when a new type is added to a
	''' full list, the oldest entry is dropped.
	''' </summary>
	Const _recentUsedDocumentTypeCount As Integer = 5
	''' <summary>
	''' File name prefix; the Office application name and ".xml" are appended, so Word's list is
	''' stored as RecentUsedDocumentType_MSWord.xml in the application data directory.
	''' </summary>
	Const _recentUsedDocumentTypeFilename As String = "RecentUsedDocumentType_"
	''' <summary>
	''' Maximum length of each per-server recent request type list.
	''' </summary>
	Const _recentUsedRequestTypeCount As Integer = 5
	''' <summary>
	''' Nothing is appended between this prefix and ".xml", so all Office applications share the
	''' single file RecentUsedRequestType_.xml.
	''' </summary>
	Const _recentUsedRequestTypeFilename As String = "RecentUsedRequestType_"
	Const _registryFileName As String = "RegistrySettings.xml"

	Private Shared OutlookNameSpace As Microsoft.Office.Interop.Outlook.[NameSpace]

	Public Shared MessageBoxNormalTitle As String = OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise")
	''' <summary>
	''' The error title is the normal title text followed by a space and the lower-cased error term.
	''' </summary>
	Public Shared MessageBoxErrorTitle As String = OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise") & " " & OfficeCore.Term.String(4467, "Error").ToLower
	Public Shared SaveDocumentMessage As String = OfficeCore.Term.String(10217, "Saving...")
	Public Shared OpenDocumentMessage As String = OfficeCore.Term.String(6469, "One moment please...")
	Public Shared DefineDefaultTemplateErrorMessage As String = OfficeCore.Term.String(35996, "Please define default template for Office Add-in in Preferences.")

	''' <summary>
	''' These single-letter codes are Public Shared fields rather than constants, so any caller
	''' could reassign them for the rest of the process.
	''' </summary>
	Public Shared VersionType_None As String = "N" ' Save new version check-out for next modify
	Public Shared VersionType_UserDefined As String = "U" ' Type new version number
	Public Shared VersionType_Major As String = "S" ' Save as new version number
	Public Shared VersionType_MajorMinor As String = "M" ' Save as major/minor version number.

	''' <summary>
	''' The number of each value is what goes into the Action query parameter; VB's &amp; operator
	''' turns an enum into its number, so DocumentStatus is sent as 13 and CheckOutDocument as 12.
	''' </summary>
	Public Enum DocumentDataTypes
		NewDocumentSetting = 1
		CategorySetting = 2
		OpenDocument = 3
		AllCategories = 4
		DocumentTypeSetting = 5
		AllVersionTypes = 6
		CategoryProperties = 7
		DocumentExist = 8
		Transaction = 9
		AddressType = 10
		DocumentStructure = 11
		CheckOutDocument = 12
		DocumentStatus = 13
	End Enum

	Public Enum ViewTypes
		Document
		Request
	End Enum

	Public Enum XmlMessageStatus
		[Error] = 0
		Warning = 1
		Success = 2
		Failure = 3
	End Enum

	Public Enum CheckOutStatus
		NotCheckedOut = 1
		CheckedOutBySomeone = 2
	End Enum

	''' <summary>
	''' Selects which attribute SetQuickAccessToolbarControlProperties writes on a .qat control:
	''' enabled, screentip or visible.
	''' </summary>
	Public Enum QATProperties
		Enable = 0
		ScreenTip = 1
		Visible = 2
	End Enum

	''' <summary>
	''' Message buffer for UpdateDocumentCheckInCheckOutStatus, which replaces it with a new
	''' instance on each run that finds Document nodes.
	''' </summary>
	Private Shared sb As System.Text.StringBuilder
#End Region

	Public Delegate Sub OutlookRequestSaveAsCancelCallBack()
	Public Delegate Function OutlookRequestSaveAsSubmitCallBack(ByVal Data As Dictionary(Of String, Object), ByRef Message As String) As Boolean

#Region "Create New Document"

	Private Shared IsRecordDeleted As Boolean

	''' <summary>
	''' The body is empty because calls go straight to the native export with exactly this name.
	''' Both strings are marshalled as VB by-reference ANSI strings, so the native side can write
	''' back into them. SetLastError lets callers read Marshal.GetLastWin32Error after a call.
	''' </summary>
	<Runtime.InteropServices.DllImport("msfilter.dll", CharSet:=Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
	Public Shared Function MSPeelerMain(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef sHTMLFile As String, _
										<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef sCmdOptions As String) _
	As Integer
	End Function

	Private Shared dtConverter As DateTimeConverter
	''' <summary>
	''' Reads the SavedToSynergy custom property of the item. Word, Excel and PowerPoint
	''' applications or documents, and mail items, go through ItemCustomProperties. Appointments and
	''' meetings go through AgendaCustomProperties. Any other type, an empty value, or any exception
	''' (including a value CBool cannot convert) gives False.
	''' </summary>
	Public Shared Function IsSavedToSynergy(ByVal ActiveItem As Object) As Boolean
		Try
			' Select Case True runs the first Case whose expression is True. Each comma in a Case
			' list means "or", so the first Case covers all four kinds of item.
			Select Case True
				Case TypeOf ActiveItem Is Microsoft.Office.Interop.Word.Application OrElse TypeOf ActiveItem Is Microsoft.Office.Interop.Word.Document, _
					 TypeOf ActiveItem Is Microsoft.Office.Interop.Excel.Application OrElse TypeOf ActiveItem Is Microsoft.Office.Interop.Excel.Workbook, _
					 TypeOf ActiveItem Is Microsoft.Office.Interop.PowerPoint.Application OrElse TypeOf ActiveItem Is Microsoft.Office.Interop.PowerPoint.Presentation, _
					 TypeOf ActiveItem Is Microsoft.Office.Interop.Outlook.MailItem
					Dim ItemCustomProperties As New ItemCustomProperties(ActiveItem)
					If String.IsNullOrEmpty(ItemCustomProperties(DocumentCustomProperties.SavedToSynergy)) Then
						Return False
					Else
						Return CBool(ItemCustomProperties(DocumentCustomProperties.SavedToSynergy))
					End If
				Case TypeOf ActiveItem Is Microsoft.Office.Interop.Outlook.AppointmentItem OrElse TypeOf ActiveItem Is Microsoft.Office.Interop.Outlook.MeetingItem
					Dim AgendaCustomProperties As New AgendaCustomProperties(ActiveItem)
					If String.IsNullOrEmpty(AgendaCustomProperties(RequestCustomProperties.SavedToSynergy)) Then
						Return False
					Else
						Return CBool(AgendaCustomProperties(RequestCustomProperties.SavedToSynergy))
					End If
				Case Else
					Return False
			End Select

		Catch ex As Exception
			Return False
		End Try
	End Function

#End Region

#Region "Create New Request"

	''' <summary>
	''' Builds name/value pairs only for fields that hold a value. Empty strings and Guid.Empty are
	''' skipped, so the collection can be empty but is never Nothing. The names on the left (for
	''' example CustomerID for AccountID, Description for Subject) are the keys the receiver
	''' expects, not the DocumentData property names.
	''' </summary>
	Public Shared Function GetPrefilledDocumentRequestSettingData(documentData As Data.DocumentData) As SettingDataCollection
		Try
			Dim data As New SettingDataCollection
			With data
				If Not String.IsNullOrEmpty(documentData.ProjectNumber) Then .Add(New SettingData() With {.Name = "ProjectNumber", .Value = documentData.ProjectNumber})
				If Not String.IsNullOrEmpty(documentData.ItemCode) Then .Add(New SettingData() With {.Name = "ItemCode", .Value = documentData.ItemCode})
				If Not documentData.AccountID.Equals(Guid.Empty) Then .Add(New SettingData() With {.Name = "CustomerID", .Value = documentData.AccountID})
				If Not documentData.TransactionID.Equals(Guid.Empty) Then .Add(New SettingData() With {.Name = "FinancialEntryKey", .Value = documentData.TransactionID})
				' Comparing with Nothing compares with the default value of ResourceID's type, so
				' the default value is treated as "not set".
				If documentData.ResourceID <> Nothing Then .Add(New SettingData() With {.Name = "EmployeeID", .Value = documentData.ResourceID})
				If Not String.IsNullOrEmpty(documentData.AccountContactID.ToString) Then
					If Not documentData.AccountContactID.Equals(Guid.Empty) Then .Add(New SettingData() With {.Name = "CustomerContactID", .Value = documentData.AccountContactID})
				End If
				If Not String.IsNullOrEmpty(documentData.Subject) Then .Add(New SettingData() With {.Name = "Description", .Value = documentData.Subject})
				If Not String.IsNullOrEmpty(documentData.ItemSerialNumberCode) Then .Add(New SettingData() With {.Name = "ItemNumberID", .Value = documentData.ItemSerialNumberCode})
			End With
			Return data
		Catch ex As Exception
			' Wraps any failure, for example a null documentData, and keeps the original exception
			' as InnerException.
			Throw New Exception("Fail to prefill entity with document request information.", ex)
		End Try
	End Function

	''' <summary>
	''' In VB, comparing a string with "" is also True for Nothing, so a missing serverURL also
	''' falls back to the default web site. The IsNothing check then only catches a default site
	''' that is itself Nothing. The file holds an outer collection keyed by server URL, and each
	''' entry's Value is the inner list. A missing file, bad XML or an unknown server key all return
	''' Nothing.
	''' </summary>
	Public Shared Function GetRecentUsedDocumentType(ByVal officeApplicationType As OfficeApplicationType, Optional ByVal serverURL As String = "") As SettingDataCollection
		If serverURL = "" Then
			serverURL = OfficeCore.Setting.DefaultWebSite
		End If
		If Not IsNothing(serverURL) Then
			Dim xmlDoc As New XmlDocument
			Dim xmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(SettingDataCollection))
			Dim officeAppName As String = GetOfficeApplicationName(officeApplicationType)

			Try
				xmlDoc.Load(ApplicationRuntime.ApplicationDataDirectory & "\" & _recentUsedDocumentTypeFilename & officeAppName & ".xml")
				Dim reader As New StringReader(xmlDoc.OuterXml)
				Dim settings As SettingDataCollection = CType(xmlSerializer.Deserialize(reader), SettingDataCollection)
				Return CType(settings(serverURL).Value, SettingDataCollection)
			Catch ex As Exception
				Return Nothing
			End Try
		Else
			Return Nothing
		End If
	End Function

	''' <summary>
	''' Moves the chosen document type to the front of this server's list. For a full list
	''' A,B,C,D,E, choosing F drops E and gives F,A,B,C,D. Choosing C removes it from the middle and
	''' gives C,A,B,D,E. The outer file is then saved locally, and the inner list is posted to the
	''' server.
	''' </summary>
	Public Shared Sub SetRecentUsedDocumentType(ByVal officeApplicationType As OfficeApplicationType, ByVal documentTypeID As Integer, ByVal documentTypeDescription As String, Optional ByVal serverURL As String = "")
		If serverURL = "" Then
			serverURL = OfficeCore.Setting.DefaultWebSite
		End If
		If Not IsNothing(serverURL) Then
			Dim setting As New SettingData(documentTypeID, documentTypeDescription)
			Dim xmlDoc As New XmlDocument
			Dim xmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(SettingDataCollection))
			Dim officeAppName As String = GetOfficeApplicationName(officeApplicationType)
			Dim settings As SettingDataCollection
			Dim recentUsedDocumentTypes As SettingDataCollection

			' A missing or unreadable file counts as "no settings yet", so the first call creates
			' the file instead of failing.
			Try
				xmlDoc.Load(ApplicationRuntime.ApplicationDataDirectory & "\" & _recentUsedDocumentTypeFilename & officeAppName & ".xml")
				Dim reader As New StringReader(xmlDoc.OuterXml)
				settings = CType(xmlSerializer.Deserialize(reader), SettingDataCollection)
			Catch ex As Exception
				settings = Nothing
			End Try

			If Not settings Is Nothing AndAlso settings.Contains(serverURL) Then
				recentUsedDocumentTypes = (CType(settings(serverURL).Value, SettingDataCollection))
			Else
				recentUsedDocumentTypes = Nothing
			End If

			If Not recentUsedDocumentTypes Is Nothing Then
				' An ID that is already in the list is only moved to the front, so the list never
				' holds duplicates and does not grow.
				If recentUsedDocumentTypes.Contains(documentTypeID) Then
					recentUsedDocumentTypes.Remove(documentTypeID)
				ElseIf recentUsedDocumentTypes.Count = _recentUsedDocumentTypeCount Then
					recentUsedDocumentTypes.RemoveAt(recentUsedDocumentTypes.Count - 1)
				End If
				recentUsedDocumentTypes.Insert(0, setting)
			Else
				' The first entry for a server is added from the ID and description directly; the
				' prepared setting object is only used when an existing list is updated.
				recentUsedDocumentTypes = New SettingDataCollection
				recentUsedDocumentTypes.Add(documentTypeID, documentTypeDescription)
			End If

			xmlDoc = New XmlDocument

			' Puts the updated inner list back under its server key, or creates the outer
			' collection, so that other servers' lists in the same file are kept.
			If Not settings Is Nothing Then
				If settings.Contains(serverURL) Then
					settings(serverURL).Value = recentUsedDocumentTypes
				Else
					settings.Add(serverURL, recentUsedDocumentTypes)
				End If
			Else
				settings = New SettingDataCollection
				settings.Add(serverURL, recentUsedDocumentTypes)
			End If

			' The local file is written before the server is called, so the local list is already
			' updated even if the post fails.
			Try
				Dim w As New Utils.XmlUtil.StringWriterWithEncoding(System.Text.Encoding.UTF8)
				xmlSerializer.Serialize(w, settings)
				xmlDoc.LoadXml(w.ToString)
				xmlDoc.Save(ApplicationRuntime.ApplicationDataDirectory & "\" & _recentUsedDocumentTypeFilename & officeAppName & ".xml")

				w = New Utils.XmlUtil.StringWriterWithEncoding(System.Text.Encoding.UTF8)
				' Only this server's inner list is serialized and sent, not the whole file.
				xmlSerializer.Serialize(w, recentUsedDocumentTypes)
				xmlDoc.LoadXml(w.ToString)

				' The Office application name is added as the OfficeApplication query value, so
				' the server stores the list for each application separately.
				Dim webResponse As System.Net.HttpWebResponse = WebUtil.SendXml(serverURL + "/docs/DocXMLWordMerge.aspx?Topic=SETRECENTUSEDDOCUMENTTYPE&OfficeApplication=" + officeAppName, xmlDoc)

				Dim xmlResponse As String = String.Empty
				xmlDoc = New XmlDocument
				Dim sr As New StreamReader(webResponse.GetResponseStream)
				' The reader and the response are closed in Finally, so the connection is released
				' even if reading the body throws.
				Try
					xmlResponse = sr.ReadToEnd
				Finally
					sr.Close()
					webResponse.Close()
				End Try
				' An empty response body counts as success. Otherwise the Message/Description node
				' under the response root must read SUCCESSFUL, in any letter case, or its text
				' becomes the exception message.
				If xmlResponse.Length > 0 Then
					xmlDoc.LoadXml(xmlResponse)
					Dim description As String
					description = xmlDoc.SelectSingleNode("eCalvetro/Message/Description").InnerText
					If UCase(description) <> "SUCCESSFUL" Then
						Throw New ApplicationException(description)
					End If
				End If
			Catch ex As Exception
				' Every failure, local or remote, is rethrown as ApplicationException with only
				' the message text. The inner exception and the original stack are not kept.
				Throw New ApplicationException(ex.Message)
			End Try
		End If
	End Sub

	''' <summary>
	''' Returns the name given in the enum member's CustomPropertyAttribute, for example MSWord for
	''' Word. A member without that attribute gives an empty string, which makes the file name just
	''' the prefix plus ".xml".
	''' </summary>
	Private Shared Function GetOfficeApplicationName(ByVal officeApplicationType As OfficeApplicationType) As String
		Dim attributes() As Object = CustomPropertiesHelper.ReadCustomPropertyAttributes(officeApplicationType)
		If attributes IsNot Nothing AndAlso attributes.Count > 0 AndAlso TypeOf (attributes(0)) Is CustomPropertyAttribute Then
			Return attributes(0).CustomPropertyName
		End If

		Return String.Empty
	End Function

	''' <summary>
	''' Same lookup as GetRecentUsedDocumentType, but one file holds the request types for every
	''' Office application.
	''' </summary>
	Public Shared Function GetRecentUsedRequestType(Optional ByVal serverURL As String = "") As SettingDataCollection
		If serverURL = "" Then
			serverURL = OfficeCore.Setting.DefaultWebSite
		End If
		If Not IsNothing(serverURL) Then
			Dim xmlDoc As New XmlDocument
			Dim xmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(SettingDataCollection))
			Try
				xmlDoc.Load(ApplicationRuntime.ApplicationDataDirectory & "\" & _recentUsedRequestTypeFilename & ".xml")
				Dim reader As New StringReader(xmlDoc.OuterXml)
				Dim settings As SettingDataCollection = CType(xmlSerializer.Deserialize(reader), SettingDataCollection)
				Return CType(settings(serverURL).Value, SettingDataCollection)
			Catch ex As Exception
				Return Nothing
			End Try
		Else
			Return Nothing
		End If
	End Function

	''' <summary>
	''' Same most-recently-used update as SetRecentUsedDocumentType: an existing ID moves to the
	''' front, and a full list of five drops its last entry. The result is saved to the shared
	''' request file and posted without an OfficeApplication parameter.
	''' </summary>
	Public Shared Sub SetRecentUsedRequestType(ByVal requestTypeID As Integer, ByVal requestTypeDescription As String, Optional ByVal serverURL As String = "")
		If serverURL = "" Then
			serverURL = OfficeCore.Setting.DefaultWebSite
		End If
		If Not IsNothing(serverURL) Then
			Dim setting As New SettingData(requestTypeID, requestTypeDescription)
			' Both collections created here are replaced by the load below or by the branches
			' after it before they are read.
			Dim settings As New SettingDataCollection
			Dim recentUsedRequestTypes As New SettingDataCollection

			Dim xmlDoc As New XmlDocument
			Dim xmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(SettingDataCollection))
			Try
				xmlDoc.Load(ApplicationRuntime.ApplicationDataDirectory & "\" & _recentUsedRequestTypeFilename & ".xml")
				Dim reader As New StringReader(xmlDoc.OuterXml)
				settings = CType(xmlSerializer.Deserialize(reader), SettingDataCollection)
			Catch ex As Exception
				settings = Nothing
			End Try

			If Not settings Is Nothing AndAlso settings.Contains(serverURL) Then
				recentUsedRequestTypes = CType(settings(serverURL).Value, SettingDataCollection)
			Else
				recentUsedRequestTypes = Nothing
			End If

			If Not recentUsedRequestTypes Is Nothing Then
				If recentUsedRequestTypes.Contains(requestTypeID) Then
					recentUsedRequestTypes.Remove(requestTypeID)
				ElseIf recentUsedRequestTypes.Count = _recentUsedRequestTypeCount Then
					recentUsedRequestTypes.RemoveAt(recentUsedRequestTypes.Count - 1)
				End If
				recentUsedRequestTypes.Insert(0, setting)
			Else
				recentUsedRequestTypes = New SettingDataCollection
				recentUsedRequestTypes.Add(requestTypeID, requestTypeDescription)
			End If

			xmlDoc = New XmlDocument

			If Not settings Is Nothing Then
				If settings.Contains(serverURL) Then
					settings(serverURL).Value = recentUsedRequestTypes
				Else
					settings.Add(serverURL, recentUsedRequestTypes)
				End If
			Else
				settings = New SettingDataCollection
				settings.Add(serverURL, recentUsedRequestTypes)
			End If

			Try
				Dim w As New Utils.XmlUtil.StringWriterWithEncoding(System.Text.Encoding.UTF8)
				xmlSerializer.Serialize(w, settings)
				xmlDoc.LoadXml(w.ToString)
				xmlDoc.Save(ApplicationRuntime.ApplicationDataDirectory & "\" & _recentUsedRequestTypeFilename & ".xml")

				w = New Utils.XmlUtil.StringWriterWithEncoding(System.Text.Encoding.UTF8)
				xmlSerializer.Serialize(w, recentUsedRequestTypes)
				xmlDoc.LoadXml(w.ToString)

				' The server's reply is checked for SUCCESSFUL in the same way as for document
				' types, and an empty reply also counts as success.
				Dim webResponse As System.Net.HttpWebResponse = WebUtil.SendXml(serverURL + "/docs/DocXMLWordMerge.aspx?Topic=SETRECENTUSEDREQUESTTYPE", xmlDoc)

				Dim xmlResponse As String = String.Empty
				xmlDoc = New XmlDocument
				Dim sr As New StreamReader(webResponse.GetResponseStream)
				Try
					xmlResponse = sr.ReadToEnd
				Finally
					sr.Close()
					webResponse.Close()
				End Try
				If xmlResponse.Length > 0 Then
					xmlDoc.LoadXml(xmlResponse)
					Dim description As String
					description = xmlDoc.SelectSingleNode("eCalvetro/Message/Description").InnerText
					If UCase(description) <> "SUCCESSFUL" Then
						Throw New ApplicationException(description)
					End If
				End If
			Catch ex As Exception
				Throw New ApplicationException(ex.Message)
			End Try
		End If
	End Sub

#End Region

#Region "Document - Property"

	''' <summary>
	''' Maps the add-in's property type to an Outlook user property type. Float becomes olNumber,
	''' and any type not listed falls back to olText, the same as String.
	''' </summary>
	Friend Shared Function OutlookCustomPropertyTypeMapping(Type As CustomPropertyType) As Microsoft.Office.Interop.Outlook.OlUserPropertyType
		Select Case Type
			Case CustomPropertyType.Boolean
				Return Microsoft.Office.Interop.Outlook.OlUserPropertyType.olYesNo
			Case CustomPropertyType.Date
				Return Microsoft.Office.Interop.Outlook.OlUserPropertyType.olDateTime
			Case CustomPropertyType.Float
				Return Microsoft.Office.Interop.Outlook.OlUserPropertyType.olNumber
			Case CustomPropertyType.Integer
				Return Microsoft.Office.Interop.Outlook.OlUserPropertyType.olInteger
			Case CustomPropertyType.String
				Return Microsoft.Office.Interop.Outlook.OlUserPropertyType.olText
			Case Else
				Return Microsoft.Office.Interop.Outlook.OlUserPropertyType.olText
		End Select
	End Function

#End Region

#Region "Document - Number"

	''' <summary>
	''' The attribute names act as file name suffixes and as the OfficeApplication query value
	''' through GetOfficeApplicationName, so renaming one orphans the stored recent list for that
	''' application.
	''' </summary>
	Public Enum OfficeApplicationType
		<CustomPropertyAttribute(CustomPropertyType.String, "MSWord")>
		Word = 0
		<CustomPropertyAttribute(CustomPropertyType.String, "MSExcel")>
		Excel = 1
		<CustomPropertyAttribute(CustomPropertyType.String, "MSPowerpoint")>
		Powerpoint = 2
		<CustomPropertyAttribute(CustomPropertyType.String, "Email")>
		OutlookEmail = 3
	End Enum


	Public Shared Sub CreateRequest(serverURL As String, documentHID As String, optionalParameters As SettingDataCollection)
	End Sub

#End Region

#Region "Get Document Hid From Comma Formmated Document Hid"

	''' <summary>
	''' Removes the formatting characters . - + * / $ and the comma, trims the ends, and converts
	''' the rest. For example, "12,345" gives 12345 and "$1.200" gives 1200. A decimal point is
	''' removed, not rounded, so "12.5" gives 125. Nothing or an empty string returns 0. Any other
	''' leftover non-digit character makes CInt throw.
	''' </summary>
	Public Shared Function GetActualHID(ByVal DocumentHID As String) As Integer
		If Not String.IsNullOrEmpty(DocumentHID) Then
			DocumentHID = DocumentHID.Replace(".", "")
			DocumentHID = DocumentHID.Replace("-", "")
			DocumentHID = DocumentHID.Replace("+", "")
			DocumentHID = DocumentHID.Replace("*", "")
			DocumentHID = DocumentHID.Replace("/", "")
			DocumentHID = DocumentHID.Replace("$", "")
			DocumentHID = DocumentHID.Replace(",", "")
			DocumentHID = DocumentHID.Trim
			Return CInt(DocumentHID)
		End If
		Return 0
	End Function

#End Region

#Region "Get Unicode Encoding"

	''' <summary>
	''' Returns an HTML meta tag that declares UTF-8, to be placed in HTML content. The return type
	''' is Object although the value is always this string.
	''' </summary>
	Public Shared Function GetUnicodeEncoding() As Object
		Return "<META http-equiv=content-type content=text/html;charset=utf-8>"
	End Function

#End Region

#Region "Remove Special Character"

	''' <summary>
	''' Removes every occurrence of the two box-drawing characters and of the control character with
	''' code 1. A Nothing argument throws NullReferenceException on the first Replace.
	''' </summary>
	Public Shared Function RemoveSpecialCharacter(ByVal HTMLContent As String) As String
		HTMLContent = HTMLContent.Replace("┐", "")
		HTMLContent = HTMLContent.Replace("├", "")
		HTMLContent = HTMLContent.Replace(Chr(1), "")
		Return HTMLContent
	End Function

#End Region

#Region "GetUserPreferenceDateFormat"


	''' <summary>
	''' The setting index comes from CInt of a Boolean, which in VB is -1 for True and 0 for False.
	''' So employee self-service licences read DateFormat(-1) and all others read DateFormat(0). Not
	''' being logged in, or any exception, gives dd-MM-yyyy.
	''' </summary>
	Public Shared Function GetUserPreferenceDateFormat() As String
		If OfficeCore.IsCurrentUserLogedIn Then
			Try
				GetUserPreferenceDateFormat = OfficeCore.Setting.DateFormat(CInt(OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.EmployeeSelfService))
			Catch ex As Exception
				' Assigning to the function name sets the return value. Execution then leaves the
				' If block and returns it.
				GetUserPreferenceDateFormat = "dd-MM-yyyy"
			End Try
		Else
			Return "dd-MM-yyyy"
		End If
	End Function

#End Region

#Region "ConvertToDate"

	''' <summary>
	''' Tries each listed exact format and then the user's preferred one, using the current culture
	''' for month names. M/d/yyyy is listed before dd/MM/yyyy, so a slash date whose first two parts
	''' are both 12 or less is read month first. A date whose first part is above 12 can only match
	''' the day-first format. On failure, including a Nothing string, result is left unchanged and
	''' False is returned.
	''' </summary>
	Public Shared Function ConvertToDate(ByVal dateString As String, ByRef result As Date) As Boolean
		Try
			Dim format As String() = {"M/d/yyyy", "M/d/yy", "MM/dd/yy", "MM/dd/yyyy", "yy/MM/dd", "yyyy-MM-dd", "dd-MMM-yy", "ddMMMyyyy", "dMMMyyyy", "dd/MM/yyyy", GetUserPreferenceDateFormat()}
			result = DateTime.ParseExact(dateString, format, CultureInfo.CurrentCulture, DateTimeStyles.None)
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

#End Region

#Region "SetRibbonControlsEnabledProperties"

	''' <summary>
	''' Shared scratch name used by the ribbon walkers below. Each control overwrites it, so it
	''' holds only the last name that was checked.
	''' </summary>
	Private Shared controlName As String
	''' <summary>
	''' Shared response document that each server query replaces; it is not a cache.
	''' </summary>
	Private Shared Xml As System.Xml.XmlDocument
	Private Shared XmlList As System.Xml.XmlNodeList
	''' <summary>
	''' Walks every tab, group and item, and one level of split button or menu children. With a
	''' prefix, a control is changed only if its Tag, or its Name when Tag is empty, starts with the
	''' prefix (case-sensitive). Separators are skipped only in prefix mode. Items are late-bound
	''' Objects, so Tag and Enabled are resolved at run time. Parent and children are matched
	''' separately: with prefix Doc, a split button tagged ReqSplit stays as it is while its child
	''' DocOpen is enabled.
	''' </summary>
	Public Shared Sub SetRibbonControlsEnabledProperties(CalvetroRibbon As RibbonBase, _
														 IsEnable As Boolean, _
														 Optional TagStartWith As String = "", _
														 Optional ActiveItem As Object = Nothing)
		For Each tab As RibbonTab In CalvetroRibbon.Tabs
			For Each group As RibbonGroup In tab.Groups
				For Each control As Object In group.Items
					If Not String.IsNullOrEmpty(TagStartWith) Then
						If Not String.IsNullOrEmpty(control.Tag) Then
							controlName = control.Tag
						Else
							controlName = control.Name
						End If
						If controlName.ToString.StartsWith(TagStartWith) Then
							control.Enabled = IsEnable
						End If
					Else
						control.Enabled = IsEnable
					End If
					' Only the direct items of a split button or menu are visited; a menu nested
					' inside a menu is not walked.
					If TypeOf control Is RibbonSplitButton Then
						For Each itemButton As RibbonControl In CType(control, RibbonSplitButton).Items
							If Not String.IsNullOrEmpty(TagStartWith) Then
								If Not itemButton Is Nothing Then
									If Not String.IsNullOrEmpty(itemButton.Tag) Then
										controlName = itemButton.Tag
									Else
										controlName = itemButton.Name
									End If
									If controlName.ToString.StartsWith(TagStartWith) Then
										If Not TypeOf itemButton Is RibbonSeparator Then
											itemButton.Enabled = IsEnable
										End If
									End If
								End If
							Else
								itemButton.Enabled = IsEnable
							End If
						Next
					End If
					If TypeOf control Is RibbonMenu Then
						For Each itemButton As RibbonControl In CType(control, RibbonMenu).Items
							If Not String.IsNullOrEmpty(TagStartWith) Then
								If Not itemButton Is Nothing Then
									If Not String.IsNullOrEmpty(itemButton.Tag) Then
										controlName = itemButton.Tag
									Else
										controlName = itemButton.Name
									End If
									If controlName.ToString.StartsWith(TagStartWith) Then
										If Not TypeOf itemButton Is RibbonSeparator Then
											itemButton.Enabled = IsEnable
										End If
									End If
								End If
							Else
								itemButton.Enabled = IsEnable
							End If
						Next
					End If
				Next
			Next
		Next
	End Sub

#End Region

#Region "SetRibbonControlsVisibleProperties"
	''' <summary>
	''' Same walk as SetRibbonControlsEnabledProperties, except that top-level controls are matched
	''' in prefix mode only by their Tag. A top-level control with an empty Tag is never changed
	''' when a prefix is given, while child items still fall back to Name.
	''' </summary>
	Public Shared Sub SetRibbonControlsVisibleProperties(CalvetroRibbon As RibbonBase, _
														 IsVisible As Boolean, _
														 Optional TagStartWith As String = "", _
														 Optional ActiveItem As Object = Nothing)
		For Each tab As RibbonTab In CalvetroRibbon.Tabs
			For Each group As RibbonGroup In tab.Groups
				For Each control As Object In group.Items
					If Not String.IsNullOrEmpty(TagStartWith) Then
						If Not String.IsNullOrEmpty(control.Tag) Then
							controlName = control.Tag
						Else
							controlName = control.Name
						End If
						If Not String.IsNullOrEmpty(control.Tag) Then
							If control.Tag.ToString.StartsWith(TagStartWith) Then
								control.visible = IsVisible
							End If
						End If
					Else
						control.visible = IsVisible
					End If
					If TypeOf control Is RibbonSplitButton Then
						For Each itemButton As RibbonControl In CType(control, RibbonSplitButton).Items
							If Not String.IsNullOrEmpty(TagStartWith) Then
								If Not itemButton Is Nothing Then
									If Not String.IsNullOrEmpty(itemButton.Tag) Then
										controlName = itemButton.Tag
									Else
										controlName = itemButton.Name
									End If
									If controlName.ToString.StartsWith(TagStartWith) Then
										If Not TypeOf itemButton Is RibbonSeparator Then
											itemButton.Visible = IsVisible
										End If
									End If
								End If
							Else
								itemButton.Visible = IsVisible
							End If
						Next
					End If
					If TypeOf control Is RibbonMenu Then
						For Each itemButton As RibbonControl In CType(control, RibbonMenu).Items
							If Not String.IsNullOrEmpty(TagStartWith) Then
								If Not itemButton Is Nothing Then
									If Not String.IsNullOrEmpty(itemButton.Tag) Then
										controlName = itemButton.Tag
									Else
										controlName = itemButton.Name
									End If
									If controlName.ToString.StartsWith(TagStartWith) Then
										If Not TypeOf itemButton Is RibbonSeparator Then
											itemButton.Visible = IsVisible
										End If
									End If
								End If
							Else
								itemButton.Visible = IsVisible
							End If
						Next
					End If
				Next
				' Every group's visibility follows IsVisible even when a prefix is given, except
				' groups whose Tag starts with CalvetroSynergyEnterpriseGroup. Each group needs a Tag
				' for this check.
				If Not group.Tag.ToString.StartsWith("CalvetroSynergyEnterpriseGroup") Then
					group.Visible = IsVisible
				End If
			Next
		Next
	End Sub

#End Region

#Region "SetQuickAccessToolbarControlsEnabledProperty"


	''' <summary>
	''' Same walk and prefix matching as the ribbon version, but the enabled state is written into
	''' the active item's .qat file instead of the live ribbon. Split buttons get their children
	''' visited; menus do not. The file is loaded and saved once for each matching control.
	''' </summary>
	Public Shared Sub SetQuickAccessToolbarControlsEnabledProperty(ActiveItem As Object, CalvetroRibbon As RibbonBase, IsEnabled As Boolean, Optional TagStartWith As String = "")
		For Each tab As RibbonTab In CalvetroRibbon.Tabs
			For Each group As RibbonGroup In tab.Groups
				For Each control As Object In group.Items
					If Not String.IsNullOrEmpty(TagStartWith) Then
						If Not String.IsNullOrEmpty(control.Tag) Then
							controlName = control.Tag
						Else
							controlName = control.Name
						End If
						If controlName.ToString.StartsWith(TagStartWith) Then
							SetQuickAccessToolbarControlProperties(ActiveItem, control, QATProperties.Enable, IsEnabled)
						End If
					Else
						SetQuickAccessToolbarControlProperties(ActiveItem, control, QATProperties.Enable, IsEnabled)
					End If
					If TypeOf control Is RibbonSplitButton Then
						For Each itemButton As RibbonControl In CType(control, RibbonSplitButton).Items
							If Not String.IsNullOrEmpty(TagStartWith) Then
								If Not itemButton Is Nothing Then
									If Not String.IsNullOrEmpty(itemButton.Tag) Then
										controlName = itemButton.Tag
									Else
										controlName = itemButton.Name
									End If
									If controlName.ToString.StartsWith(TagStartWith) Then
										If Not TypeOf itemButton Is RibbonSeparator Then
											SetQuickAccessToolbarControlProperties(ActiveItem, itemButton, QATProperties.Enable, IsEnabled)
										End If
									End If
								End If
							Else
								SetQuickAccessToolbarControlProperties(ActiveItem, itemButton, QATProperties.Enable, IsEnabled)
							End If
						Next
					End If
				Next
			Next
		Next
	End Sub

#End Region

#Region "SetQuickAccessToolbarControlsVisibleProperty"

	''' <summary>
	''' Writes visible attributes into the .qat file for matching controls and split button
	''' children. Groups are written too, unless their Tag starts with
	''' CalvetroSynergyEnterpriseGroup, so every group needs a non-null Tag.
	''' </summary>
	Public Shared Sub SetQuickAccessToolbarControlsVisibleProperty(ActiveItem As Object, CalvetroRibbon As RibbonBase, IsVisible As Boolean, Optional TagStartWith As String = "")

		For Each tab As RibbonTab In CalvetroRibbon.Tabs
			For Each group As RibbonGroup In tab.Groups
				For Each control As Object In group.Items
					If Not String.IsNullOrEmpty(TagStartWith) Then
						If Not String.IsNullOrEmpty(control.Tag) Then
							controlName = control.Tag
						Else
							controlName = control.Name
						End If
						If controlName.ToString.StartsWith(TagStartWith) Then
							SetQuickAccessToolbarControlProperties(ActiveItem, control, QATProperties.Visible, IsVisible)
						End If
					Else
						SetQuickAccessToolbarControlProperties(ActiveItem, control, QATProperties.Visible, IsVisible)
					End If
					If TypeOf control Is RibbonSplitButton Then
						For Each itemButton As RibbonControl In CType(control, RibbonSplitButton).Items
							If Not String.IsNullOrEmpty(TagStartWith) Then
								If Not itemButton Is Nothing Then
									If Not String.IsNullOrEmpty(itemButton.Tag) Then
										controlName = itemButton.Tag
									Else
										controlName = itemButton.Name
									End If
									If controlName.ToString.StartsWith(TagStartWith) Then
										If Not TypeOf itemButton Is RibbonSeparator Then
											SetQuickAccessToolbarControlProperties(ActiveItem, itemButton, QATProperties.Visible, IsVisible)
										End If
									End If
								End If
							Else
								SetQuickAccessToolbarControlProperties(ActiveItem, itemButton, QATProperties.Visible, IsVisible)
							End If
						Next
					End If
				Next
				If Not group.Tag.ToString.StartsWith("CalvetroSynergyEnterpriseGroup") Then
					Tools.SetQuickAccessToolbarControlProperties(ActiveItem, group, QATProperties.Visible, IsVisible)
				End If
			Next
		Next
	End Sub

#End Region

#Region "GetQuickAccessToolbarOfficeFilePath"

	''' <summary>
	''' Builds the path LocalApplicationData\Microsoft\Office\&lt;name&gt;.qat. Workbooks,
	''' presentations and Word documents use the application's own file. Appointments and meetings
	''' share olkappitem.qat. A sent mail uses olkmailread.qat and an unsent one uses
	''' olkmailitem.qat. An unknown item type or a missing file returns Nothing, because
	''' File.Exists(Nothing) is False.
	''' </summary>
	Public Shared Function GetQuickAccessToolbarOfficeFilePath(ActiveItem As Object) As String
		Try
			Dim strLocalAppdata As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
			Dim strOfficeQATFile As String = Nothing
			Dim strOfficeFilePath As String

			If Not String.IsNullOrEmpty(strLocalAppdata) Then
				strOfficeFilePath = IO.Path.Combine(strLocalAppdata, "Microsoft\Office")
				' Path.Combine does not add a trailing separator, so one is appended before file
				' names are joined by plain concatenation.
				If Not strOfficeFilePath.EndsWith("\") Then
					strOfficeFilePath &= "\"
				End If
				If Not String.IsNullOrEmpty(strOfficeFilePath) Then
					If True = TypeOf ActiveItem Is Microsoft.Office.Interop.Excel.Workbook Then
						strOfficeQATFile = strOfficeFilePath & "Excel.qat"
					ElseIf True = TypeOf ActiveItem Is Microsoft.Office.Interop.PowerPoint.Presentation Then
						strOfficeQATFile = strOfficeFilePath & "PowerPoint.qat"
					ElseIf True = TypeOf ActiveItem Is Microsoft.Office.Interop.Word.Document Then
						strOfficeQATFile = strOfficeFilePath & "Word.qat"

					ElseIf True = TypeOf ActiveItem Is Microsoft.Office.Interop.Outlook.AppointmentItem OrElse True = TypeOf ActiveItem Is Microsoft.Office.Interop.Outlook.MeetingItem Then
						strOfficeQATFile = strOfficeFilePath & "olkappitem.qat"

					ElseIf True = TypeOf ActiveItem Is Microsoft.Office.Interop.Outlook.MailItem Then
						If CType(ActiveItem, Microsoft.Office.Interop.Outlook.MailItem).Sent Then
							strOfficeQATFile = strOfficeFilePath & "olkmailread.qat"
						Else
							strOfficeQATFile = strOfficeFilePath & "olkmailitem.qat"
						End If
					End If
				End If
			End If

			If IO.File.Exists(strOfficeQATFile) Then
				Return strOfficeQATFile
			End If

			Return Nothing
		Catch ex As Exception
			Throw New Exception("Fail to get Quick Access Toolbar office file path.", ex)
		End Try
	End Function

#End Region

#Region "GetXmlNamespaceManager"
	''' <summary>
	''' Binds the prefix mso to the Office customUI schema for the XPath query, and binds x1 to the
	''' add-in's namespace for the item's host application. Unknown item types get only mso.
	''' </summary>
	Public Shared Function GetXmlNamespaceManager(ActiveItem As Object) As XmlNamespaceManager
		Dim mgRequest As XmlNamespaceManager
		Dim nt As New NameTable
		mgRequest = New XmlNamespaceManager(nt)
		mgRequest.AddNamespace("mso", "http://schemas.microsoft.com/office/2006/01/customui")
		If True = TypeOf ActiveItem Is Microsoft.Office.Interop.Excel.Workbook Then
			mgRequest.AddNamespace("x1", "BrimeDor.Office.Excel")
		ElseIf True = TypeOf ActiveItem Is Microsoft.Office.Interop.PowerPoint.Presentation Then
			mgRequest.AddNamespace("x1", "BrimeDor.Office.PowerPoint")
		ElseIf True = TypeOf ActiveItem Is Microsoft.Office.Interop.Word.Document Then
			mgRequest.AddNamespace("x1", "BrimeDor.Office.Word")
		ElseIf True = TypeOf ActiveItem Is Microsoft.Office.Interop.Outlook.MailItem OrElse _
			True = TypeOf ActiveItem Is Microsoft.Office.Interop.Outlook.AppointmentItem OrElse _
			True = TypeOf ActiveItem Is Microsoft.Office.Interop.Outlook.MeetingItem Then
			mgRequest.AddNamespace("x1", "BrimeDor.Office.Outlook")
		End If
		Return mgRequest
	End Function

#End Region

#Region "SetQuickAccessToolbarControlProperties"

	''' <summary>
	''' Derives the control's QAT name from its Tag, or from its Name when Tag is empty, plus
	''' "__btn". For example, Tag DocSave becomes DocSave__btn, and the private overload then looks
	''' for idQ x1:DocSave__btn. If the item, the control or the value is Nothing, nothing happens.
	''' </summary>
	Public Shared Sub SetQuickAccessToolbarControlProperties(ActiveItem As Object, RibbonControl As Object, QATProperty As QATProperties, Value As Object)
		If Not ActiveItem Is Nothing AndAlso Not RibbonControl Is Nothing AndAlso Not Value Is Nothing Then
			Dim controlName As String
			Try
				Select Case True
					Case TypeOf RibbonControl Is RibbonSplitButton
						If Not String.IsNullOrEmpty(CType(RibbonControl, RibbonSplitButton).Tag) Then
							controlName = CType(RibbonControl, RibbonSplitButton).Tag.ToString + "__btn"
						Else
							controlName = CType(RibbonControl, RibbonSplitButton).Name.ToString + "__btn"
						End If
					Case Else
						If Not String.IsNullOrEmpty(RibbonControl.Tag) Then
							controlName = RibbonControl.Tag.ToString + "__btn"
						Else
							controlName = RibbonControl.Name.ToString + "__btn"
						End If
				End Select
				SetQuickAccessToolbarControlProperties(ActiveItem, controlName, QATProperty, Value)
			Catch ex As Exception
				Throw New Exception("Fail to set Quick Access Toolbar control properties.", ex)
			End Try
		End If
	End Sub

	''' <summary>
	''' Loads the .qat file, finds the first shared control whose idQ equals the x1-prefixed name,
	''' and sets or creates the chosen attribute. The file is saved on every call, even when no
	''' control matches. A control without an idQ attribute throws NullReferenceException, which is
	''' wrapped below.
	''' </summary>
	Private Shared Sub SetQuickAccessToolbarControlProperties(ActiveItem As Object, RibbonControlName As String, QATProperty As QATProperties, Value As Object)
		Try
			If Not ActiveItem Is Nothing AndAlso _
				Not String.IsNullOrEmpty(RibbonControlName) AndAlso _
				Not Value Is Nothing Then

				Dim OfficeQATFilePath As String = Tools.GetQuickAccessToolbarOfficeFilePath(ActiveItem)
				If Not String.IsNullOrEmpty(OfficeQATFilePath) Then
					Dim xmlDoc As New XmlDocument()
					xmlDoc.Load(OfficeQATFilePath)

					Dim controls As XmlNodeList = xmlDoc.SelectNodes("mso:customUI/mso:ribbon/mso:qat/mso:sharedControls/mso:control", _
																	 GetXmlNamespaceManager(ActiveItem))
					' idQ is compared as plain text, so a match needs the file itself to use the
					' prefix x1; the namespace manager only serves the mso path.
					RibbonControlName = "x1:" + RibbonControlName
					Dim xmlAttribute As XmlNode
					Dim control As XmlNode
					For Each control In controls
						If control.Attributes("idQ").Value = RibbonControlName Then
							Select Case QATProperty
								Case QATProperties.Enable
									If control.Attributes.GetNamedItem("enabled") Is Nothing Then
										xmlAttribute = xmlDoc.CreateAttribute("enabled")
										' Boolean values become "True" or "False" through
										' Convert.ToString and are lower-cased for the XML, so
										' True is written as "true". Screentips are written as
										' given.
										xmlAttribute.Value = Convert.ToString(Value).ToLower()
										control.Attributes.SetNamedItem(xmlAttribute)
									Else
										control.Attributes("enabled").Value = Convert.ToString(Value).ToLower
									End If
									Exit Select
								Case QATProperties.Visible
									If control.Attributes.GetNamedItem("visible") Is Nothing Then
										xmlAttribute = xmlDoc.CreateAttribute("visible")
										xmlAttribute.Value = Convert.ToString(Value).ToLower()
										control.Attributes.SetNamedItem(xmlAttribute)
									Else
										control.Attributes("visible").Value = Convert.ToString(Value).ToLower
									End If
									Exit Select
								Case QATProperties.ScreenTip
									If control.Attributes.GetNamedItem("screentip") Is Nothing Then
										xmlAttribute = xmlDoc.CreateAttribute("screentip")
										xmlAttribute.Value = Convert.ToString(Value)
										control.Attributes.SetNamedItem(xmlAttribute)
									Else
										control.Attributes("screentip").Value = Convert.ToString(Value)
									End If
									Exit Select
							End Select
							' Stops after the first matching control, so only one control per name
							' is updated.
							Exit For
						End If
					Next
					' StreamWriter overwrites the whole file with the modified document.
					Dim sw As New StreamWriter(OfficeQATFilePath)
					xmlDoc.Save(sw)
					sw.Close()
				End If
			End If
		Catch ex As Exception
			Throw New Exception("Fail to set Quick Access Toolbar button visible properties.", ex)
		End Try
	End Sub
#End Region

#Region "GetDocumentStatus"

	''' <summary>
	''' For server root S and HID 42 this requests
	''' S/docs/XMLDownload.aspx?Topic=Documents&amp;PN_1=Action&amp;PV_1=13&amp;PN_2=HID&amp;PV_2=42.
	''' It returns the Status of the first Document node that has one. Empty input, a response
	''' without Status, or an error all end in the Integer default of 0. Failures are shown in a
	''' message box and never thrown.
	''' </summary>
	Public Shared Function GetDocumentStatus(ServerURL As String, DocumentHID As String) As Integer
		If String.IsNullOrEmpty(ServerURL) OrElse String.IsNullOrEmpty(DocumentHID) Then
			Windows.Forms.MessageBox.Show("Unable to get document status when serverURL and document HID is empty.", _
										  MessageBoxErrorTitle, _
										  Windows.Forms.MessageBoxButtons.OK, _
										  Windows.Forms.MessageBoxIcon.Error)
			Exit Function
		End If

		Try

			' The shared xmlURL is rebuilt from scratch on every call, with exactly one slash
			' between the server root and docs.
			xmlURL = ServerURL
			If Not xmlURL.EndsWith("/") Then
				xmlURL += "/"
			End If
			xmlURL += "docs/XMLDownload.aspx?Topic=Documents"
			xmlURL += "&PN_" & 1 & "=Action&PV_" & 1 & "=" & DocumentDataTypes.DocumentStatus
			xmlURL += "&PN_" & 2 & "=HID&PV_" & 2 & "=" & DocumentHID
			Xml = New System.Xml.XmlDocument
			Xml = Utils.WebUtil.RetrieveXml(xmlURL)
			XmlList = Xml.SelectNodes("/*/Documents/Document")
			If Not XmlList Is Nothing Then
				For Each node As XmlNode In XmlList
					If Not node.SelectSingleNode("Status") Is Nothing Then
						Return CInt(node.SelectSingleNode("Status").InnerText)
					End If
				Next
			End If

		Catch ex As Exception
			'Get message return by query string
			Windows.Forms.MessageBox.Show("Unable to retrieve document status: " & ex.Message, _
										  MessageBoxErrorTitle, _
										  Windows.Forms.MessageBoxButtons.OK, _
										  Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Function

#End Region

#Region "IsDocumentExist"

	''' <summary>
	''' Asks the server for the document with Action 8, adding Version (trimmed) as parameter 3 and
	''' TypeID as parameter 4 only when they are given. Parameter numbers are fixed, so a type
	''' without a version sends PN_4 without PN_3. Empty input gives the Boolean default False after
	''' a message box.
	''' </summary>
	Public Shared Function IsDocumentExist(ServerURL As String, _
										   DocumentHID As String, _
										   Optional ByVal Version As String = Nothing, _
										   Optional ByVal DocumentTypeID As String = Nothing) As Boolean

		If String.IsNullOrEmpty(ServerURL) OrElse String.IsNullOrEmpty(DocumentHID) Then
			Windows.Forms.MessageBox.Show("Unable check whether document is exist or not.", MessageBoxErrorTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
			Exit Function
		End If

		Try


			xmlURL = ServerURL
			If Not xmlURL.EndsWith("/") Then
				xmlURL += "/"
			End If
			xmlURL += "docs/XMLDownload.aspx?Topic=Documents"
			xmlURL += "&PN_" & 1 & "=Action&PV_" & 1 & "=" & DocumentDataTypes.DocumentExist
			xmlURL += "&PN_" & 2 & "=HID&PV_" & 2 & "=" & DocumentHID
			If Not String.IsNullOrEmpty(Version) Then
				xmlURL += "&PN_" & 3 & "=Version&PV_" & 3 & "=" & Trim(Version)
			End If
			If Not String.IsNullOrEmpty(DocumentTypeID) Then
				xmlURL += "&PN_" & 4 & "=TypeID&PV_" & 4 & "=" & DocumentTypeID
			End If


			Xml = New System.Xml.XmlDocument
			Xml = Utils.WebUtil.RetrieveXml(xmlURL)
			XmlList = Xml.SelectNodes("/*/Documents/Document")
			'Update the retrieved document to be used by check in document to update the document properties,
			'version and document status after save. This method is used to get document list, so that the version we get will
			'be a correct version.
			If Not XmlList Is Nothing AndAlso XmlList.Count > 0 Then
				' Refreshes the shared check-in and check-out state from the same response, so
				' callers can read IsAllowToCheckIn and IsAllowToCheckOut straight after a True
				' result.
				UpdateDocumentCheckInCheckOutStatus(Xml)
				Return True
			Else
				Return False
			End If

		Catch ex As Exception
			Windows.Forms.MessageBox.Show("Unable check whether document is exist or not: " & ex.Message, _
													MessageBoxErrorTitle, _
													Windows.Forms.MessageBoxButtons.OK, _
													Windows.Forms.MessageBoxIcon.Error)
			Return False
		End Try

	End Function

#End Region

#Region "IsRequestExist"

	''' <summary>
	''' Returns True when the Requests query for the given ID returns at least one Request node.
	''' Source 1 and Include F are sent on every call. Empty input or any error shows a message box
	''' and gives False.
	''' </summary>
	Public Shared Function IsRequestExist(ServerURL As String, _
										   RequestID As String) As Boolean

		If String.IsNullOrEmpty(ServerURL) OrElse String.IsNullOrEmpty(RequestID) Then
			Windows.Forms.MessageBox.Show("Unable check whether request is exist or not.", MessageBoxErrorTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
			Exit Function
		End If

		Try


			xmlURL = ServerURL
			If Not xmlURL.EndsWith("/") Then
				xmlURL += "/"
			End If
			xmlURL += "docs/XMLDownload.aspx?Topic=Requests"
			xmlURL += "&PN_" & 1 & "=Source&PV_" & 1 & "=1"
			xmlURL += "&PN_" & 2 & "=Include&PV_" & 2 & "=F"
			xmlURL += "&PN_" & 3 & "=ID&PV_" & 3 & "=" & RequestID


			Xml = New System.Xml.XmlDocument
			Xml = Utils.WebUtil.RetrieveXml(xmlURL)
			XmlList = Xml.SelectNodes("/*/Requests/Request")
			If Not XmlList Is Nothing AndAlso XmlList.Count > 0 Then
				Return True
			Else
				Return False
			End If

		Catch ex As Exception
			Windows.Forms.MessageBox.Show("Unable check whether request is exist or not: " & ex.Message, _
													MessageBoxErrorTitle, _
													Windows.Forms.MessageBoxButtons.OK, _
													Windows.Forms.MessageBoxIcon.Error)
			Return False
		End Try

	End Function

#End Region

#Region "DeleteRequest"

	''' <summary>
	''' Shared scratch node and URL, reused and overwritten by the server queries and the check-out
	''' parser.
	''' </summary>
	Private Shared node As XmlNode
	Private Shared xmlURL As String

#End Region

#Region "IsSentToGALNENIX"

	Private Shared _IsSentToGALNENIX As Boolean
	''' <summary>
	''' Plain process-wide flag with no logic in this class; a value set here stays for every later
	''' reader until it is reassigned.
	''' </summary>
	Public Shared Property IsSentToGALNENIX As Boolean
		Get
			Return _IsSentToGALNENIX
		End Get
		Set(value As Boolean)
			_IsSentToGALNENIX = value
		End Set
	End Property
#End Region

#Region "SetContactInformation"

	''' <summary>
	''' Only the first element of each array is used by SetAccountContactInformation.
	''' </summary>
	Public Structure AccountInformation
		Friend AccountIDs As String()
		Friend ContactIDs As String()
	End Structure

	''' <summary>
	''' Copies the first account ID into AccountCode. If the contact array is non-empty, it parses
	''' the first contact ID as a Guid and stores the email, and the email is stored even when that
	''' first ID is empty. A contact ID that is not a Guid string throws FormatException, which is
	''' not caught here.
	''' </summary>
	Public Shared Sub SetAccountContactInformation(ByRef documentData As Data.DocumentData, AccountInformation As AccountInformation, ContactEmail As String)
		If Not AccountInformation.AccountIDs Is Nothing AndAlso AccountInformation.AccountIDs.Length > 0 Then
			documentData.AccountCode = AccountInformation.AccountIDs(0)
		End If
		If Not AccountInformation.ContactIDs Is Nothing AndAlso AccountInformation.ContactIDs.Length > 0 Then
			If Not String.IsNullOrEmpty(AccountInformation.ContactIDs(0)) Then
				documentData.AccountContactID = New Guid(AccountInformation.ContactIDs(0))
			End If
			documentData.AccountContactEmail = ContactEmail
		End If
	End Sub

#End Region

#Region "CheckOutDocument"

	''' <summary>
	''' The flags and the message are filled only by UpdateDocumentCheckInCheckOutStatus, which
	''' resets them on each run, and are exposed read-only below.
	''' </summary>
	Private Shared _AllowToCheckIn As Boolean
	Private Shared _AllowToCheckOut As Boolean
	Private Shared _CheckOutErrorMessage As String
	Public Shared ReadOnly Property IsAllowToCheckIn As Boolean
		Get
			Return _AllowToCheckIn
		End Get
	End Property
	Public Shared ReadOnly Property IsAllowToCheckOut As Boolean
		Get
			Return _AllowToCheckOut
		End Get
	End Property

	Public Shared ReadOnly Property CheckOutErrorMessage As String
		Get
			Return _CheckOutErrorMessage
		End Get
	End Property
	''' <summary>
	''' Requests a check-out with Action 12 and AllowCheckOut set to 1, optionally for a trimmed
	''' version. It then loads the reply into the shared check-in and check-out state and shows the
	''' "not allowed" message if one was built. Errors are shown in a message box and not thrown.
	''' </summary>
	Public Shared Sub CheckOutDocument(ByVal ServerURL As String, ByVal DocumentHID As Integer, Optional ByVal Version As String = Nothing)
		If String.IsNullOrEmpty(ServerURL) OrElse String.IsNullOrEmpty(DocumentHID) Then
			Windows.Forms.MessageBox.Show("Unable check out document when server url or document HID is empty.", MessageBoxErrorTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
			Exit Sub
		End If

		Try
			xmlURL = ServerURL
			If Not xmlURL.EndsWith("/") Then
				xmlURL += "/"
			End If
			xmlURL += "docs/XMLDownload.aspx?Topic=Documents"
			xmlURL += "&PN_" & 1 & "=Action&PV_" & 1 & "=" & DocumentDataTypes.CheckOutDocument
			xmlURL += "&PN_" & 2 & "=HID&PV_" & 2 & "=" & DocumentHID
			If Not String.IsNullOrEmpty(Version) Then
				xmlURL += "&PN_" & 3 & "=Version&PV_" & 3 & "=" & Trim(Version)
			End If

			xmlURL += "&PN_" & 4 & "=AllowCheckOut&PV_" & 4 & "=1"

			Xml = New System.Xml.XmlDocument
			Xml = Utils.WebUtil.RetrieveXml(xmlURL)
			UpdateDocumentCheckInCheckOutStatus(Xml)

			ShowCheckOutMessage()

		Catch ex As Exception
			Windows.Forms.MessageBox.Show("Unable checkout document: " & ex.Message, _
													MessageBoxErrorTitle, _
													Windows.Forms.MessageBoxButtons.OK, _
													Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Resets both flags and the message, then inspects each Document node whose CICOType is
	''' numerically 1. Checked out by me allows check-in. Checked out by someone named in
	''' CheckedOutBy builds a "Not allowed!" message with date and user and blocks both actions.
	''' Otherwise check-out is allowed. A missing or different CICOType leaves both flags False, and
	''' a non-numeric value throws and is reported in a message box.
	''' </summary>
	Public Shared Sub UpdateDocumentCheckInCheckOutStatus(ByVal Xml As XmlDocument)
		If Xml Is Nothing Then
			Windows.Forms.MessageBox.Show("Unable to update document check in check out status when xml data is empty", MessageBoxErrorTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
			Exit Sub
		End If
		Try
			Dim CheckOutBy As String = ""
			Dim CheckOutDate As String = ""
			' Declared outside the loop, so a later Document node without CheckedOutByMe reuses
			' the value from an earlier node.
			Dim CheckOutByMe As Boolean
			_AllowToCheckIn = False
			_AllowToCheckOut = False
			_CheckOutErrorMessage = String.Empty
			XmlList = Xml.SelectNodes("/*/Documents/Document")
			If Not XmlList Is Nothing AndAlso XmlList.Count > 0 Then
				' Created once before the loop, so with several blocking nodes the message texts
				' are appended one after another.
				sb = New System.Text.StringBuilder
				For Each _node As XmlNode In XmlList
					node = _node.SelectSingleNode("CICOType")
					If Not node Is Nothing Then
						' CDbl compares the value as a number, so "1" and "1.0" both count as
						' checked out.
						Dim testValue As Boolean = CDbl(node.InnerText) = 1
						If testValue Then
							node = _node.SelectSingleNode("CheckedOutByMe")
							If Not node Is Nothing Then
								CheckOutByMe = (CDbl(node.InnerText) = 1)
							End If
							If CheckOutByMe Then
								_AllowToCheckIn = True
							Else
								'Get who checkout the document
								node = _node.SelectSingleNode("CheckedOutBy")
								If Not node Is Nothing Then
									CheckOutBy = node.InnerText
									node = _node.SelectSingleNode("CheckedOut")
									If Not node Is Nothing Then
										CheckOutDate = node.InnerText
									End If
									With sb
										.Append(OfficeCore.Term.String(161, "Not allowed") & "!")
										.Append(vbNewLine)
										.Append(OfficeCore.Term.String(315, "Checked out") & ": " & CheckOutDate)
										.Append(vbNewLine)
										.Append(OfficeCore.Term.String(52, "By") & ": " & CheckOutBy)
									End With

									_CheckOutErrorMessage = sb.ToString
									_AllowToCheckIn = False
									_AllowToCheckOut = False
								Else
									_AllowToCheckOut = True
								End If
							End If
						End If
					End If
				Next

			End If
		Catch ex As Exception
			Windows.Forms.MessageBox.Show("Unable to update document check in and check out status: " & ex.Message, MessageBoxErrorTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub


	''' <summary>
	''' Shows the message from the last status update only when one was built, using the normal
	''' title and an information icon.
	''' </summary>
	Public Shared Sub ShowCheckOutMessage()
		If Not String.IsNullOrEmpty(_CheckOutErrorMessage) Then
			Windows.Forms.MessageBox.Show(_CheckOutErrorMessage, MessageBoxNormalTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Asterisk)
		End If
	End Sub

#End Region

#Region "DeleteOfficeApplicationTemporaryFile"

	''' <summary>
	''' Only acts on an item whose late-bound FullName lies inside the application temp directory
	''' (compared case-insensitively) and still exists on disk. A file named Report.docx yields the
	''' pattern Report.*, which is passed on for deletion. Any error, including an item without
	''' FullName or Close, ends in a message box.
	''' </summary>
	Public Shared Sub DeleteOfficeApplicationTemporaryFile(ByVal ActiveItem As Object)
		Try
			If ActiveItem Is Nothing Then Exit Sub

			Dim FullName As String = ActiveItem.FullName
			Dim FileNameWithoutExtension As String = IO.Path.GetFileNameWithoutExtension(FullName)
			FileNameWithoutExtension &= ".*"
			If FullName.ToLower.Contains(ApplicationRuntime.ApplicationTempDirectory.ToLower) Then
				If IO.File.Exists(FullName) Then
					'Close the document before deleting the file from the temp folder,
					'so that the file can actually be deleted
					ActiveItem.Close()
					Utils.FileUtil.DeleteTemporaryFiles(FileNameWithoutExtension)
				End If
			End If

		Catch ex As Exception
			Windows.Forms.MessageBox.Show("Unable to delete temporary document: " & ex.Message, MessageBoxErrorTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
		End Try
	End Sub

#End Region

#Region "Request"

	''' <summary>
	''' Sends the request type, the resource and both dates, formatted as yyyy-MM-dd HH:mm:ss in
	''' 24-hour time, to the duration topic. An Error node in the reply throws with its first
	''' child's text. Otherwise the first Hours and Days nodes are converted with CDbl, which
	''' follows the current culture's number format. A missing node gives 0.
	''' </summary>
	Public Shared Sub CalculateDuration(ByVal WebSiteUrl As String, ByVal ResourceID As Integer, ByVal RequestType As String, ByVal StartDate As Date, ByVal EndDate As Date, ByRef Hours As Double, ByRef Days As Double)
		Dim url As String
		url = WebSiteUrl + "/docs/DocXMLWordMerge.aspx?Topic=OFFICECALCULATEREQUESTDURATION"
		url += String.Format("&RequestType={0}&Resource={1}&StartDate={2}&EndDate={3}", RequestType, ResourceID, StartDate.ToString("yyyy-MM-dd HH:mm:ss"), EndDate.ToString("yyyy-MM-dd HH:mm:ss"))

		Dim xml As XmlDocument = Utils.WebUtil.RetrieveXml(url)
		Dim node As XmlNode = xml.SelectSingleNode("eCalvetro/Messages/Message/Error")
		If Not node Is Nothing Then
			Throw New Exception(node.FirstChild.Value)
		End If
		Dim nodeListHour As XmlNodeList = xml.SelectNodes("eCalvetro/Messages/Message/Hours")
		Dim nodeListDay As XmlNodeList = xml.SelectNodes("eCalvetro/Messages/Message/Days")
		If nodeListHour Is Nothing OrElse nodeListHour.Count = 0 Then
			Hours = 0
		Else
			Hours = CDbl(nodeListHour(0).InnerText)
		End If
		If nodeListDay Is Nothing OrElse nodeListDay.Count = 0 Then
			Days = 0
		Else
			Days = CDbl(nodeListDay(0).InnerText)
		End If
	End Sub
#End Region

End Class
