' Provides the Outlook-specific UI helper on top of the shared base helper. It locates the item
' the user is working on, either from the explorer selection or the open inspector, or from an
' item pinned by the constructor. That item is used to read and write the add-in's per-item data
' dictionary and to pick the task pane manager. Ribbon and toolbar controls are hidden or toggled
' by item type when licensing fails or an item is viewed. A set of shared checks classifies items
' and folders, and any caller can use them without an instance.
Imports BrimeDor.Office
Imports System.Collections.Generic
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Misc
Imports BrimeDor.Office.Outlook.SynergyRibbon
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Tools.Ribbon
Imports BrimeDor.Office.OfficeModel.DocumentModel

Public Class OutlookUIHelper
    Inherits OfficeUIHelper

    ''' <summary>
    ''' Last item resolved by GetActiveItem; it keeps its previous value whenever the UI offers no
    ''' new item, so it can outlive the selection it came from.
    ''' </summary>
    Private _activeItem As Object = Nothing
    ''' <summary>
    ''' When True, GetActiveItem stops reading the UI and always returns _activeItem as set by the
    ''' item constructor.
    ''' </summary>
    Private _useSpecifiedActiveItem As Boolean = False
    ''' <summary>
    ''' Raw index into the explorer selection; values of zero or less are read back as 1 through
    ''' CurrentItemIndex.
    ''' </summary>
    Private _currentItemIndex As Integer
    ''' <summary>
    ''' Never assigned here; only its enum type is used, to turn a field number into a dictionary
    ''' key.
    ''' </summary>
    Private _dataEnumType As OutlookDocumentHelper.DataFields

    Public Sub New()
        MyBase.New()
        _officeApplicationType = OfficeApplicationType.OutlookMail

        ' Resolves the current UI item so _activeItem is filled before any property is read;
        ' failures inside GetActiveItem are already swallowed there.
        Try
            GetActiveItem()
        Catch ex As Exception
            Throw ex
        End Try

        _useSpecifiedActiveItem = False
    End Sub

    ''' <summary>
    ''' Pins a caller-supplied item. Me.New first resolves the UI item, then this overwrites it and
    ''' switches off UI lookups.
    ''' </summary>
    Public Sub New(ByVal activeItem As Object)
        Me.New()
        _activeItem = activeItem
        _useSpecifiedActiveItem = True
    End Sub

    Public Overrides Function GetActiveApplication() As Object
        Try
            ' The call is late bound on Object, so a Nothing item raises an exception that turns
            ' into a Nothing result.
            Return GetActiveItem().Application
        Catch generatedExceptionName As System.Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the item only when none is pinned. An explorer with web view off and a non-empty
    ''' selection gives the selected item at CurrentItemIndex; otherwise an open inspector gives its
    ''' current item. If neither applies, or an exception occurs, the cached item is returned.
    ''' </summary>
    Public Overrides Function GetActiveItem() As Object
        Try
            If _useSpecifiedActiveItem = False Then
                If (TypeOf (Globals.CalvetroAddin.Application.ActiveWindow()) Is Explorer) Then
                    If Globals.CalvetroAddin.Application.ActiveExplorer.CurrentFolder.WebViewOn = False AndAlso Globals.CalvetroAddin.Application.ActiveExplorer.Selection.Count > 0 Then
                        _activeItem = Globals.CalvetroAddin.Application.ActiveExplorer.Selection(CurrentItemIndex)
                    End If
                ElseIf (Not IsNothing(Globals.CalvetroAddin.Application.ActiveInspector())) Then
                    _activeItem = Globals.CalvetroAddin.Application.ActiveInspector.CurrentItem
                End If
            End If
        Catch generatedExceptionName As System.Exception
        End Try

        Return _activeItem
    End Function

    Public Overrides Function GetOfficeWrapper() As OfficeWrapper
        Try
            Return Globals.CalvetroAddin.OutlookWrapper
        Catch generatedExceptionName As System.Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' An explorer window uses the add-in's single manager; an inspector uses the manager of its
    ''' wrapper, and an inspector with no wrapper gives Nothing.
    ''' </summary>
    Public Overrides Function GetCalvetroTaskPaneManager() As CalvetroTaskPaneManager
        If (TypeOf (Globals.CalvetroAddin.Application.ActiveWindow()) Is Explorer) Then
            Return Globals.CalvetroAddin.CalvetroTaskPaneManager
        End If

        Dim wrappedInspector As InspectorWrapper = Globals.CalvetroAddin.FindWrappedInspector(Globals.CalvetroAddin.Application.ActiveInspector())

        If wrappedInspector IsNot Nothing Then
            Return wrappedInspector.CalvetroTaskPaneManager
        End If

        Return Nothing
    End Function

    Public Overrides ReadOnly Property Data() As Dictionary(Of String, Object)
        Get
            ' Each GetActiveItem call here may re-read the UI, so the dictionary checked and the
            ' one returned come from separate lookups.
            If Globals.CalvetroAddin.OutlookWrapper.Data(GetActiveItem()) IsNot Nothing Then
                Try
                    Return Globals.CalvetroAddin.OutlookWrapper.Data(GetActiveItem())
                Catch
                End Try
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns or sets field value at the index specified
    ''' </summary>
    ''' <param name="field">The index value of the requested field index</param>
    Public Overrides Property Data(ByVal field As Integer) As Object
        Get
            If Globals.CalvetroAddin.OutlookWrapper.Data(GetActiveItem()) IsNot Nothing Then
                Try
                    Dim key As String = System.Enum.GetName(_dataEnumType.[GetType](), field)
                    If Globals.CalvetroAddin.OutlookWrapper.Data(GetActiveItem()).ContainsKey(key) Then
                        Return Globals.CalvetroAddin.OutlookWrapper.Data(GetActiveItem())(key)
                    End If
                Catch ex As Exception
                End Try
            End If
            Return Nothing
        End Get
        Set(ByVal value As Object)
            If Globals.CalvetroAddin.OutlookWrapper.Data(GetActiveItem()) IsNot Nothing Then
                Try
                    Dim key As String = System.Enum.GetName(_dataEnumType.[GetType](), field)
                    ' Adds the key if it is absent and replaces the value if present; a missing
                    ' dictionary or any exception leaves the data unchanged without reporting it.
                    If Not Globals.CalvetroAddin.OutlookWrapper.Data(GetActiveItem()).ContainsKey(key) Then
                        Globals.CalvetroAddin.OutlookWrapper.Data(GetActiveItem()).Add(key, value)
                    Else
                        Globals.CalvetroAddin.OutlookWrapper.Data(GetActiveItem())(key) = value
                    End If
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property SelectedItems() As Selection
        Get
            Try
                Return Globals.CalvetroAddin.Application.ActiveExplorer().Selection
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Outlook selections are 1-based, so an unset index of 0 is read back as 1 and selects the
    ''' first item.
    ''' </summary>
    Public Overrides Property CurrentItemIndex() As Integer
        Get
            If _currentItemIndex <= 0 Then
                Return 1
            End If
            Return _currentItemIndex
        End Get
        Set(ByVal value As Integer)
            _currentItemIndex = value
        End Set
    End Property

    Friend Sub HideAllRibbonControls(ByVal activeItem As Object)
        ' Select Case True runs only the first case whose test is true; items that are neither
        ' mail nor appointment or meeting leave the ribbon unchanged.
        Select Case True
            Case TypeOf activeItem Is MailItem
                SetRibbonControlsVisibleProperties(CType(Globals.Ribbons.CalvetroRibbon, RibbonBase), False, "Mail", Nothing)
                SetRibbonControlsVisibleProperties(CType(Globals.Ribbons.CalvetroRibbon, RibbonBase), False, "NewMail", Nothing)
                SetRibbonControlsVisibleProperties(CType(Globals.Ribbons.CalvetroRibbon, RibbonBase), False, "HomeMail", Nothing)
            Case TypeOf activeItem Is AppointmentItem OrElse TypeOf activeItem Is MeetingItem
                SetRibbonControlsVisibleProperties(CType(Globals.Ribbons.CalvetroRibbon, RibbonBase), False, "Agenda", Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Same type dispatch as HideAllRibbonControls, but mail disables two tags instead of three.
    ''' </summary>
    Friend Sub DisabledAllQuickAccessToolbarControls(ByVal activeItem As Object)
        Select Case True
            Case TypeOf activeItem Is MailItem
                Tools.SetQuickAccessToolbarControlsEnabledProperty(activeItem, CType(Globals.Ribbons.CalvetroRibbon, RibbonBase), False, "Mail")
                Tools.SetQuickAccessToolbarControlsEnabledProperty(activeItem, CType(Globals.Ribbons.CalvetroRibbon, RibbonBase), False, "NewMail")
            Case TypeOf activeItem Is AppointmentItem OrElse TypeOf activeItem Is MeetingItem
                Tools.SetQuickAccessToolbarControlsEnabledProperty(activeItem, CType(Globals.Ribbons.CalvetroRibbon, RibbonBase), False, "Agenda")
        End Select
    End Sub

    ''' <summary>
    ''' The inspector is only checked for Nothing; the ribbon rules are then run without it.
    ''' </summary>
    Friend Shared Sub EnabledRibbonButtonRules(ByVal activeInspector As Inspector)
        If activeInspector Is Nothing Then
            Return
        End If
        SynergyRibbon.RibbonX_Inspector_Activate()
    End Sub

    Protected Overrides Function BeforeSaveDocument(Optional ByVal method As SaveMethod = BrimeDor.Office.Common.SaveMethod.QuickSave) As Boolean
        ' Calls the base with no argument, so the base uses its own default instead of the method
        ' passed in.
        Return MyBase.BeforeSaveDocument()
    End Function

    ''' <summary>
    ''' When License Check Fail even with add-in initial
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub LicenseCheckFailed()
        Dim nMajorVersion As Integer = BrimeDor.Office.OfficeCore.GetOfficeApplicationMajorVersion(Globals.CalvetroAddin.Application.Version)
        ' Only Outlook releases below major version 14 are handled; on later versions a failed
        ' license check changes nothing here.
        If nMajorVersion < 14 Then
            ' When license checks failed, disable ribbon button, toolbar button, menubar, item form
            If Globals.CalvetroAddin.Application.ActiveInspector() IsNot Nothing Then
                HideAllRibbonControls(Globals.CalvetroAddin.Application.ActiveInspector().CurrentItem)
                DisabledAllQuickAccessToolbarControls(Globals.CalvetroAddin.Application.ActiveInspector().CurrentItem)
            End If

            Globals.CalvetroAddin.CheckMenuButtonVisibility(True, True)
            Globals.CalvetroAddin.CheckToolbarButtonVisibility(True, True)
        End If
    End Sub

    Protected Overrides Sub BeforeViewDocument()
        ' Viewing marks the mail view toggle as checked, and AfterViewDocument clears it again.
        ' IsMailItem limits this to sent mail.
        If Globals.CalvetroAddin.Application.ActiveInspector IsNot Nothing Then
            If Globals.Ribbons.CalvetroRibbon IsNot Nothing AndAlso IsMailItem(GetActiveItem) Then
                Globals.Ribbons.CalvetroRibbon.MailViewRibbonToggleButton.Checked = True
            End If
        End If
    End Sub

    Protected Overrides Sub AfterViewDocument()
        If Globals.CalvetroAddin.Application.ActiveInspector IsNot Nothing Then
            If Globals.Ribbons.CalvetroRibbon IsNot Nothing Then
                If IsMailItem(GetActiveItem) Then
                    Globals.Ribbons.CalvetroRibbon.MailViewRibbonToggleButton.Checked = False
                End If

                ' Re-applies the inspector ribbon rules after viewing ends, whatever the item
                ' type.
                EnabledRibbonButtonRules(Globals.CalvetroAddin.Application.ActiveInspector)
            End If
        End If
    End Sub

#Region "Outlook validation rules"

    ''' <summary>
    ''' The result depends only on whether the first selected item is sent mail.
    ''' </summary>
    Friend Shared Function HasPermissionOnFolder() As Boolean
        Dim activeItem As Object
        activeItem = Globals.CalvetroAddin.Application.ActiveExplorer.Selection(1)

        If (IsMailItem(activeItem)) Then
            Return True
        End If

        Return False
    End Function

    Friend Shared Function HasPermissionOnItem(ByVal activeItem As Object) As Boolean
        If (IsMailItem(activeItem)) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Refuses only when To, CC and BCC are all empty; one recipient in any field is enough.
    ''' </summary>
    Friend Shared Function IsAllowToSave(ByVal mailItem As MailItem) As Boolean
        If String.IsNullOrEmpty(mailItem.To) AndAlso String.IsNullOrEmpty(mailItem.CC) AndAlso String.IsNullOrEmpty(mailItem.BCC) Then
            Return False
        End If

        Return True
    End Function

    Public Shared Function IsSavedToServer(ByVal activeItem As Object) As Boolean
        Return OutlookDocumentHelper.IsSavedToServer(activeItem)
    End Function

    Friend Shared Function IsNavigateToFolder() As Boolean
        Dim oView As Explorer = Globals.CalvetroAddin.Application.ActiveExplorer

        ' A folder shown as a web view never counts as navigation.
        If (oView.CurrentFolder.WebViewOn = True) Then Return False
        Dim cbcbFolder As CommandBarComboBox = CType(oView.CommandBars.FindControl(MsoControlType.msoControlAutoCompleteCombo, &H6EC, Type.Missing, False), CommandBarComboBox)

        If (Not cbcbFolder Is Nothing) Then
            ' Loop through the controls in the AddressBook combobox.
            Dim nCount As Integer
            ' The combo box list is 1-based. Text matching any entry, ignoring case, counts as not
            ' navigating; a missing combo box or unmatched text gives True.
            For nCount = 1 To cbcbFolder.ListCount
                If (LCase(cbcbFolder.Text) = LCase(cbcbFolder.List(nCount))) Then
                    Return False
                End If
            Next nCount
        End If

        Return True
    End Function

    Friend Shared Function IsSupportedItem(ByVal activeItem As Object) As Boolean
        If Not (TypeOf activeItem Is MailItem OrElse TypeOf activeItem Is AppointmentItem OrElse TypeOf activeItem Is MeetingItem) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' For mail items this is the opposite of IsMailItem: unsent mail is new, sent mail is not;
    ''' other types are neither.
    ''' </summary>
    Friend Shared Function IsNewMailItem(ByVal activeItem As Object) As Boolean
        If Not (TypeOf activeItem Is MailItem) OrElse CType(activeItem, MailItem).Sent = True Then
            Return False
        End If

        Return True
    End Function

    Friend Shared Function IsMailItem(ByVal activeItem As Object) As Boolean
        If Not (TypeOf activeItem Is MailItem) OrElse CType(activeItem, MailItem).Sent = False Then
            Return False
        End If

        Return True
    End Function

    Friend Shared Function IsMeetingItem(ByVal activeItem As Object) As Boolean
        If Not (TypeOf activeItem Is MeetingItem) Then
            Return False
        End If
        Return True
    End Function

    Friend Shared Function IsAppointmentItem(ByVal activeItem As Object) As Boolean
        If Not (TypeOf activeItem Is AppointmentItem) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Matching is by display name only and is case-sensitive, so any folder with the same name as
    ''' the default junk folder also matches.
    ''' </summary>
    Friend Shared Function IsJunkMailItem(ByVal currentFolder As String) As Boolean
        Dim mapiNameSpace As Microsoft.Office.Interop.Outlook.NameSpace = Globals.CalvetroAddin.Application.GetNamespace("MAPI")
        Dim myFolder As Folder = CType(mapiNameSpace.GetDefaultFolder(OlDefaultFolders.olFolderJunk), Folder)

        Return currentFolder = myFolder.Name
    End Function

    Friend Shared Function IsOutboxItem(ByVal currentFolder As String) As Boolean
        Dim mapiNameSpace As Microsoft.Office.Interop.Outlook.NameSpace = Globals.CalvetroAddin.Application.GetNamespace("MAPI")
        Dim myFolder As Folder = CType(mapiNameSpace.GetDefaultFolder(OlDefaultFolders.olFolderOutbox), Folder)

        ' Uses Equals, so a Nothing folder name throws here, whereas the = operator in
        ' IsJunkMailItem treats Nothing as an empty string.
        Return currentFolder.Equals(myFolder.Name)
    End Function
#End Region

#Region "Helper function"
    Public Shared Function GetTypeName() As String
        ' Hard-coded full type name; it must be changed by hand if the class is renamed or moved.
        Return "BrimeDor.Office.Outlook.OutlookUIHelper"
    End Function
#End Region
End Class
