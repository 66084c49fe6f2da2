' Keeps one Outlook explorer window in step with the add-in's save commands. The constructor
' stores the explorer and attaches handlers for selection change, folder switch, activation and
' close through the explorer's event interface. On each selection change, or a call to the shared
' RefreshUI, the code decides whether saving is allowed. It weighs the selection size, the current
' folder, the saved-to-server state and item permission, passes the result to the add-in's ribbon
' or command-bar method, and relabels a matching column in a table view. Folder switch and
' activation are forwarded as base-class events, while close detaches the handlers, drops the
' explorer and raises Closed.
Option Explicit On

Imports BrimeDor.Office
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core

Partial Friend Class ExplorerWrapper
	Inherits WrapperClass

	''' <summary>
	''' The close handler clears this only after DisconnectEvents has used it.
	''' </summary>
	Private _Explorer As Microsoft.Office.Interop.Outlook.Explorer

	Private _GALNENIXSaveAsMenuButton As CommandBarButton
	Private _GALNENIXQuickSaveMenuButton As CommandBarButton
	Private _GALNENIXQuickSaveToolbarButton As CommandBarButton
	Private _GALNENIXQuickSaveToolbarPopupButton As CommandBarButton
	Private _GALNENIXSaveAsToolbarPopupButton As CommandBarButton
	Private _GALNENIXQuickSaveToolbarPopupMenu As CommandBarPopup
	Private _GALNENIXViewToolbarButton As CommandBarButton

	Public Property Explorer() As Microsoft.Office.Interop.Outlook.Explorer
		Get
			Return _Explorer
		End Get
		Private Set(ByVal value As Microsoft.Office.Interop.Outlook.Explorer)
			_Explorer = value
		End Set
	End Property

	''' <summary>
	''' Explorer must be assigned first, because ConnectEvents casts it to attach the handlers.
	''' </summary>
	Public Sub New(ByVal explorer__1 As Microsoft.Office.Interop.Outlook.Explorer)
		Me.Explorer = explorer__1
		ConnectEvents()
	End Sub

	Private Sub ExplorerWrapper_Close()
		FolderManager.CheckQueue()

		' This must come before Explorer is cleared, because DisconnectEvents casts Explorer again
		' to remove the handlers.
		DisconnectEvents()
		Explorer = Nothing
		' Forcing a collection and waiting for finalizers lets unreferenced COM wrappers for the
		' closed window be released before Closed is raised.
		GC.Collect()
		GC.WaitForPendingFinalizers()
		OnClosed()
	End Sub

	''' <summary>
	''' Clear the control references.
	''' </summary>
	Friend Sub ClearControlReferences()
		_GALNENIXSaveAsMenuButton = Nothing
		_GALNENIXQuickSaveMenuButton = Nothing
		_GALNENIXQuickSaveToolbarButton = Nothing
		_GALNENIXQuickSaveToolbarPopupButton = Nothing
		_GALNENIXSaveAsToolbarPopupButton = Nothing
		_GALNENIXQuickSaveToolbarPopupMenu = Nothing
		_GALNENIXViewToolbarButton = Nothing
	End Sub

	Private Sub ExplorerWrapper_ViewSwitch()
	End Sub

	Private Sub ExplorerWrapper_BeforeViewSwitch(ByVal NewView As Object, ByRef Cancel As Boolean)
	End Sub

	''' <summary>
	''' Refresh the save view user interface components.
	''' </summary>
    ''' <remarks>HCO-30114065  Records saved in OL performance issues.</remarks> 
	Public Shared Sub RefreshUI()
		' If there is no active explorer, or no wrapper for it, nothing happens; otherwise the
		' selection logic runs as if the selection had just changed.
		If Not IsNothing(Globals.CalvetroAddin.Application.ActiveExplorer) Then
			Dim exWrapper As WrapperClass = Globals.CalvetroAddin.FindWrappedExplorer(Globals.CalvetroAddin.Application.ActiveExplorer())
			If Not IsNothing(exWrapper) Then
				DirectCast(exWrapper, ExplorerWrapper).ExplorerWrapper_SelectionChange()
			End If
		End If
	End Sub

	''' <summary>
	''' Selection change event handler - enable/disable save ribbons on select items.
	''' </summary>
    ''' <remarks>HCO-30114065  Records saved in OL performance issues.</remarks> 
    Private Sub ExplorerWrapper_SelectionChange()
        ' These are set only in the multi-item branch, where they record whether any unsaved item
        ' and any permitted item have been seen.
        Dim isAccessAllowed As Boolean
        Dim isSavedToServer As Boolean
        Dim checkForPermission As Boolean
        'holds the selection - we must release it to prevent memory leaks
        Dim outlookSelection As Microsoft.Office.Interop.Outlook.Selection = Nothing
        ' Exceptions are logged only when tracing is on and are never rethrown; Finally releases
        ' the selection on every path, early returns included.
        Try
            If Not OutlookUIHelper.IsNavigateToFolder Then
                Return
            End If
            ' The major version chooses between the ribbon and command-bar enabling calls below.
            Dim officeMajorVersion As Integer = OfficeCore.GetOfficeApplicationMajorVersion(Globals.CalvetroAddin.Application.Version)
            outlookSelection = Globals.CalvetroAddin.Application.ActiveExplorer().Selection
            Dim hasPermissionOnItem As Boolean = False
            Dim outboxMailItem As Boolean = False
            Dim junkMailItem As Boolean = False
            ' Zero items returns with the commands unchanged, one item is checked directly, two to
            ' ten are scanned, and more than ten pass False for both without touching any item. In
            ' the outbox or junk folder both results stay False.
            If outlookSelection.Count = 0 Then
                Return
            ElseIf outlookSelection.Count = 1 Then
                'We don't allow selecting a message in the outbox folder
                outboxMailItem = OutlookUIHelper.IsOutboxItem(Globals.CalvetroAddin.Application.ActiveExplorer().CurrentFolder.Name)
                junkMailItem = OutlookUIHelper.IsJunkMailItem(Globals.CalvetroAddin.Application.ActiveExplorer().CurrentFolder.Name)
                If outboxMailItem = False AndAlso junkMailItem = False Then
                    ' Outlook collections are 1-based, so Item(1) is the only selected item.
                    isSavedToServer = OutlookUIHelper.IsSavedToServer(outlookSelection.Item(1))
                    hasPermissionOnItem = OutlookUIHelper.HasPermissionOnItem(outlookSelection.Item(1))
                End If
            ElseIf outlookSelection.Count > 1 AndAlso outlookSelection.Count <= 10 Then
                'We don't allow selecting a message in the outbox folder
                outboxMailItem = OutlookUIHelper.IsOutboxItem(Globals.CalvetroAddin.Application.ActiveExplorer().CurrentFolder.Name)
                junkMailItem = OutlookUIHelper.IsJunkMailItem(Globals.CalvetroAddin.Application.ActiveExplorer().CurrentFolder.Name)
                If outboxMailItem = False AndAlso junkMailItem = False Then
                    ' The loop stops once an unsaved item and a permitted item have both been
                    ' seen, and these may be different items. Example: A is saved and permitted, B
                    ' is unsaved and not permitted; A sets isAccessAllowed, B sets
                    ' checkForPermission, the loop exits and hasPermissionOnItem is True. If every
                    ' item were saved it would stay False.
                    For Each itm As Object In outlookSelection
                        If Not OutlookUIHelper.IsSavedToServer(itm) AndAlso Not checkForPermission Then
                            checkForPermission = True
                        End If
                        If OutlookUIHelper.HasPermissionOnItem(itm) AndAlso Not isAccessAllowed Then
                            isAccessAllowed = True
                        End If
                        If checkForPermission AndAlso isAccessAllowed Then
                            Exit For
                        End If
                    Next
                    hasPermissionOnItem = checkForPermission AndAlso isAccessAllowed
                End If
                ' With several items the saved state is always passed as False.
                isSavedToServer = False
            ElseIf outlookSelection.Count > 10 Then
                isSavedToServer = False
                hasPermissionOnItem = False
            End If
            If officeMajorVersion >= 14 Then
                Globals.CalvetroAddin.EnableDisableSaveViewRibbons(hasPermissionOnItem, True, isSavedToServer)
            Else
                Globals.CalvetroAddin.EnableDisableSaveView(hasPermissionOnItem, True, isSavedToServer)
            End If
            Dim targetColumnName As String = String.Empty
            ' The column label to look for is the CustomPropertyName of the first attribute on
            ' SavedToSynergy; without one, the view is left alone.
            Dim atts() As Object = CustomPropertiesHelper.ReadCustomPropertyAttributes(DocumentCustomProperties.SavedToSynergy)
            If Not atts Is Nothing AndAlso atts.Count > 0 AndAlso TypeOf atts(0) Is CustomPropertyAttribute Then
                targetColumnName = atts(0).CustomPropertyName
                Dim currView As Microsoft.Office.Interop.Outlook.View = Globals.CalvetroAddin.Application.ActiveExplorer().CurrentView
                ' Only table views have ViewFields, so other views are skipped.
                If currView.ViewType = Microsoft.Office.Interop.Outlook.OlViewType.olTableView Then
                    Dim tblView As Microsoft.Office.Interop.Outlook.TableView = CType(currView, Microsoft.Office.Interop.Outlook.TableView)
                    With tblView.ViewFields
                        For i As Integer = 1 To tblView.ViewFields.Count
                            Dim fld As Microsoft.Office.Interop.Outlook.ViewField = .Item(i)
                            ' Once relabeled, the label no longer equals the property name unless
                            ' the localized term matches it, so later selection changes find
                            ' nothing to change.
                            If fld.ColumnFormat.Label = targetColumnName Then
                                With fld.ColumnFormat
                                    .Label = OfficeCore.Term.String(35827, "Saved")
                                    .FieldFormat = 4
                                    .Align = Microsoft.Office.Interop.Outlook.OlAlign.olAlignCenter
                                End With
                                ' Saving persists the new column format in the view.
                                tblView.Save()
                            End If
                        Next
                    End With
                End If
            End If
        Catch ex As Exception
            If OfficeCore.Log.IsTraceOn Then
                OfficeCore.Log.WriteException(ex)
            End If
        Finally
            If outlookSelection IsNot Nothing Then
                ' This drops the runtime wrapper's reference count to zero, so the selection is
                ' released now rather than at a later collection.
                Marshal.FinalReleaseComObject(outlookSelection)
            End If
        End Try
    End Sub

	''' <summary>
	''' This is forwarded as the base FolderSwitched event; Activate below is forwarded the same
	''' way.
	''' </summary>
	Private Sub ExplorerWrapper_FolderSwitch()
		OnFolderSwitched()
	End Sub

	Private Sub ExplorerWrapper_BeforeFolderSwitch(ByVal NewFolder As Object, ByRef Cancel As Boolean)
	End Sub

	Private Sub ExplorerWrapper_Activate()
		OnActivated()
	End Sub

	Private Sub ExplorerWrapper_Deactivate()
	End Sub

	Private Sub ExplorerWrapper_BeforeSize(ByRef Cancel As Boolean)
	End Sub

	Private Sub ExplorerWrapper_BeforeMove(ByRef Cancel As Boolean)
	End Sub

	Private Sub ExplorerWrapper_BeforeMinimize(ByRef Cancel As Boolean)
	End Sub

	Private Sub ExplorerWrapper_BeforeMaximize(ByRef Cancel As Boolean)
	End Sub

	Private Sub ExplorerWrapper_BeforeItemPaste(ByRef ClipboardContent As Object, ByVal Target As Microsoft.Office.Interop.Outlook.MAPIFolder, ByRef Cancel As Boolean)
	End Sub

	Private Sub ExplorerWrapper_BeforeItemCut(ByRef Cancel As Boolean)
	End Sub

	Private Sub ExplorerWrapper_BeforeItemCopy(ByRef Cancel As Boolean)
	End Sub

	''' <summary>Joins the explorer's events that the wrapper handles.</summary>
	Private Sub ConnectEvents()
		' The event interface is needed because Explorer's own Close and Activate methods hide the
		' events of the same names.
		Dim events As Microsoft.Office.Interop.Outlook.ExplorerEvents_10_Event = Explorer
		AddHandler events.SelectionChange, AddressOf ExplorerWrapper_SelectionChange
		AddHandler events.FolderSwitch, AddressOf ExplorerWrapper_FolderSwitch
		AddHandler events.Activate, AddressOf ExplorerWrapper_Activate
		AddHandler events.Close, AddressOf ExplorerWrapper_Close
	End Sub

	''' <summary>
	''' This removes the same four handlers that ConnectEvents added.
	''' </summary>
	Private Sub DisconnectEvents()
		Dim events As Microsoft.Office.Interop.Outlook.ExplorerEvents_10_Event = Explorer
		RemoveHandler events.SelectionChange, AddressOf ExplorerWrapper_SelectionChange
		RemoveHandler events.FolderSwitch, AddressOf ExplorerWrapper_FolderSwitch
		RemoveHandler events.Activate, AddressOf ExplorerWrapper_Activate
		RemoveHandler events.Close, AddressOf ExplorerWrapper_Close
	End Sub

End Class
