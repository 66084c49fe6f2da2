' Wraps an Outlook inspector window and the item it shows. The constructor branches on the current
' item: an appointment gets an agenda object, a meeting keeps itself and its associated
' appointment, and an unsent mail gets a MailManager. After that it attaches the Close and
' Activate handlers. Closing checks the folder queue, raises Closed and then disposes the wrapper,
' which hides the task pane, detaches the handlers, disposes the mail manager and releases the
' held COM items.
Option Explicit On
Option Strict On

Imports BrimeDor.Office
Imports System.Runtime.InteropServices

Partial Friend Class InspectorWrapper
	Inherits WrapperClass
	Implements IDisposable

	Private _AgendaTaskPane As AgendaManagement
	Private _ShowTaskPane As Boolean
	Private _OlMail As Microsoft.Office.Interop.Outlook.MailItem
	Private WithEvents _OlMeeting As Microsoft.Office.Interop.Outlook.MeetingItem
	Private WithEvents _OlAppointment As Microsoft.Office.Interop.Outlook.AppointmentItem

	Private _Inspector As Microsoft.Office.Interop.Outlook.Inspector
	Private _MailManager As MailManager
	Private _CalvetroTaskPaneManager As CalvetroTaskPaneManager
	Private _OlItem As OutlookItem

	''' <summary>
	''' Every field is reset explicitly before the item type decides which ones are filled.
	''' </summary>
	Public Sub New(ByVal inspector__1 As Microsoft.Office.Interop.Outlook.Inspector)
		_Inspector = inspector__1
		_CalvetroTaskPaneManager = Nothing
		_AgendaTaskPane = Nothing
		_ShowTaskPane = False
		_OlItem = Nothing
		_OlMail = Nothing
		_OlMeeting = Nothing
		_OlAppointment = Nothing
		_MailManager = Nothing

		If TypeOf Inspector.CurrentItem Is Microsoft.Office.Interop.Outlook.AppointmentItem Then
			_OlAppointment = TryCast(Inspector.CurrentItem, Microsoft.Office.Interop.Outlook.AppointmentItem)

			'Create the agenda object.
			_AgendaTaskPane = New AgendaManagement(Inspector)
		ElseIf TypeOf Inspector.CurrentItem Is Microsoft.Office.Interop.Outlook.MeetingItem Then
			_OlMeeting = TryCast(Inspector.CurrentItem, Microsoft.Office.Interop.Outlook.MeetingItem)
			' Passing False asks Outlook for the associated appointment without adding it to the
			' calendar.
			_OlAppointment = _OlMeeting.GetAssociatedAppointment(False)
		ElseIf TypeOf Inspector.CurrentItem Is Microsoft.Office.Interop.Outlook.MailItem Then
			' Only unsent mail gets a MailManager; sent mail and other item types leave it
			' Nothing.
			If Not DirectCast(Inspector.CurrentItem, Microsoft.Office.Interop.Outlook.MailItem).Sent Then
				' This inspector is for a draft email, so setup the mail manager to handle empty field errors
				_MailManager = New MailManager(Inspector)
			End If
		End If

		' Handlers are attached last, once _Inspector is set, because ConnectEvents casts it.
		ConnectEvents()
	End Sub

	Public Property Inspector() As Microsoft.Office.Interop.Outlook.Inspector
		Get
			Return _Inspector
		End Get
		Private Set(ByVal value As Microsoft.Office.Interop.Outlook.Inspector)
			_Inspector = value
		End Set
	End Property

	Friend Property CalvetroTaskPaneManager() As CalvetroTaskPaneManager
		Get
			Return _CalvetroTaskPaneManager
		End Get
		Set(ByVal value As CalvetroTaskPaneManager)
			_CalvetroTaskPaneManager = value
		End Set
	End Property

	Friend Property AgendaTaskPane() As AgendaManagement
		Get
			Return _AgendaTaskPane
		End Get
		Set(ByVal value As AgendaManagement)
			_AgendaTaskPane = value
		End Set
	End Property

	Friend Property TaskPaneVisible() As Boolean
		Get
			Return _ShowTaskPane
		End Get
		Set(ByVal value As Boolean)
			_ShowTaskPane = value
		End Set
	End Property

	Friend Property OlItem() As OutlookItem
		Get
			' The item is built lazily on the first get that finds a current item, then cached, so
			' later gets return the same object.
			If Not Inspector.CurrentItem Is Nothing AndAlso _OlItem Is Nothing Then
				_OlItem = New OutlookItem(Inspector.CurrentItem)
			End If
			Return _OlItem
		End Get
		Set(ByVal value As OutlookItem)
			_OlItem = value
		End Set
	End Property

	Friend Property OlMail() As Microsoft.Office.Interop.Outlook.MailItem
		Get
			' The value is re-read on every get, so anything put in through the setter is replaced
			' on the next read by the inspector's current item, or by Nothing; OlMeeting below
			' works the same way.
			If TypeOf Inspector.CurrentItem Is Microsoft.Office.Interop.Outlook.MailItem Then
				_OlMail = DirectCast(Inspector.CurrentItem, Microsoft.Office.Interop.Outlook.MailItem)
			Else
				_OlMail = Nothing
			End If
			Return _OlMail
		End Get
		Set(ByVal value As Microsoft.Office.Interop.Outlook.MailItem)
			_OlMail = value
		End Set
	End Property

	Friend Property OlMeeting() As Microsoft.Office.Interop.Outlook.MeetingItem
		Get
			If TypeOf Inspector.CurrentItem Is Microsoft.Office.Interop.Outlook.MeetingItem Then
				_OlMeeting = DirectCast(Inspector.CurrentItem, Microsoft.Office.Interop.Outlook.MeetingItem)
			Else
				_OlMeeting = Nothing
			End If
			Return _OlMeeting
		End Get
		Set(ByVal value As Microsoft.Office.Interop.Outlook.MeetingItem)
			_OlMeeting = value
		End Set
	End Property

	Public Property MailManager() As MailManager
		Get
			Return _MailManager
		End Get
		Set(ByVal value As MailManager)
			_MailManager = value
		End Set
	End Property

	''' <summary>
	''' Closed is raised before Dispose, so listeners still see the wrapper with its fields in
	''' place.
	''' </summary>
	Private Sub InspectorWrapper_Close()
		FolderManager.CheckQueue()

		OnClosed()
		Me.Dispose(True)
	End Sub

	Private Sub InspectorWrapper_PageChange(ByRef ActivePageName As String)
	End Sub

	Private Sub InspectorWrapper_BeforeSize(ByRef Cancel As Boolean)
	End Sub

	Private Sub InspectorWrapper_BeforeMove(ByRef Cancel As Boolean)
	End Sub

	Private Sub InspectorWrapper_BeforeMinimize(ByRef Cancel As Boolean)
	End Sub

	Private Sub InspectorWrapper_BeforeMaximize(ByRef Cancel As Boolean)
	End Sub

	Private Sub InspectorWrapper_Activate()
		OnActivated()
	End Sub

	Private Sub InspectorWrapper_Deactivate()
	End Sub

#Region "IDisposable Support"
	Private disposedValue As Boolean = False		' To detect redundant calls

	' IDisposable
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		' The flag makes a second call do nothing.
		If Not Me.disposedValue Then
			If disposing Then
				'remove agenda Pane
				If _ShowTaskPane Then
					_ShowTaskPane = False
					If Not _CalvetroTaskPaneManager Is Nothing Then
						_CalvetroTaskPaneManager.HideCalvetroTaskPane()
					End If
					If Not _AgendaTaskPane Is Nothing Then
						_AgendaTaskPane = Nothing
					End If
				End If

				DisconnectEvents()

				If _MailManager IsNot Nothing Then
					_MailManager.Dispose()
				End If

				_MailManager = Nothing
			End If

			' These releases run whether or not disposing is True, and each drops the runtime
			' wrapper's reference count to zero.
			If Not _OlMeeting Is Nothing Then
				Marshal.FinalReleaseComObject(_OlMeeting)
			End If
			If Not _OlAppointment Is Nothing Then
				Marshal.FinalReleaseComObject(_OlAppointment)
			End If
			If Not _OlMail Is Nothing Then
				Marshal.FinalReleaseComObject(_OlMail)
			End If

			_Inspector = Nothing
			_OlMeeting = Nothing
			_OlAppointment = Nothing
			_OlItem = Nothing

			' Forcing a collection lets the released COM wrappers be finalized before disposal
			' returns.
			GC.Collect()
			GC.WaitForPendingFinalizers()
		End If

		Me.disposedValue = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Me.Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region

	''' <summary>Joins the inspector's events that the wrapper handles.</summary>
	Private Sub ConnectEvents()
		' The cast to the event interface is needed because Inspector's own Close and Activate
		' methods hide the events of the same names.
		Dim events As Microsoft.Office.Interop.Outlook.InspectorEvents_10_Event = _Inspector
		AddHandler events.Close, AddressOf InspectorWrapper_Close
		AddHandler events.Activate, AddressOf InspectorWrapper_Activate
	End Sub

	''' <summary>
	''' This mirrors ConnectEvents and needs _Inspector still set; Dispose calls it before clearing
	''' _Inspector.
	''' </summary>
	Private Sub DisconnectEvents()
		Dim events As Microsoft.Office.Interop.Outlook.InspectorEvents_10_Event = _Inspector
		RemoveHandler events.Close, AddressOf InspectorWrapper_Close
		RemoveHandler events.Activate, AddressOf InspectorWrapper_Activate
	End Sub

End Class
