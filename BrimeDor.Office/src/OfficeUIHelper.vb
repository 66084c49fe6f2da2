' Base class for an Office add-in's UI layer, plus Shared helpers for messages, web pages and
' dialogs. Host-specific behaviour comes from subclasses overriding its hooks and accessors; the
' base versions return Nothing, False or True, or pass their argument straight back. Two ribbon
' walkers enable or show ribbon controls, optionally filtered by a Tag or Name prefix. The default
' Item indexers forward to the overridable Data properties, so a subclass supplies storage by
' overriding Data alone. ShowInWebBrowser checks that a document or request exists on the server,
' shows its page in a modal BrowserForm through ShowFormDialog, and checks again after the dialog
' closes.
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.PlugInModel
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.DocumentModel.Interfaces
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Exceptions
Imports System.Runtime.InteropServices
Imports BrimeDor.Office.OfficeModel.RequestModel
''' <summary>How a data slot of an OfficeUIHelper is named.</summary>
Public Enum By
    ''' <summary>
    ''' This is the only member; it serves to select the Item(By, Integer) overload, which reads and
    ''' writes the same integer slot as Item(Integer).
    ''' </summary>
    Index
End Enum

''' <summary>
''' Nearly every instance member is Overridable with an empty or constant body, so real behaviour
''' for a given host comes from a derived class; only the ribbon walkers, GetMainWindow,
''' CustomProperties, the indexers and the Shared helpers do work here.
''' </summary>
Public Class OfficeUIHelper
    ''' <summary>
    ''' ShowMessage uses this to pick icon and buttons: Error and Information get an OK button,
    ''' Question gets Yes and No.
    ''' </summary>
    Public Enum MessageType
        [Error]
        Information
        Question
    End Enum
    ''' <summary>
    ''' Bound to user32 SetFocus; ShowFormDialog calls it to give focus back to the dialog's owner
    ''' window once the dialog closes.
    ''' </summary>
    Private Declare Function SetFocusAPI Lib "user32.dll" Alias "SetFocus" (ByVal hWnd As IntPtr) As IntPtr

    ''' <summary>
    ''' ShowFormDialog uses the returned handle as the owner of the dialog it shows.
    ''' </summary>
    Private Declare Function GetForegroundWindow Lib "user32.dll" () As Integer

    Protected _activeItem As Object
    Public IsMainThread As Boolean = True

    ''' <summary>
    ''' Identifies who is the host that makes the Add-In load, eg: Word, Excel, Outlook.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _officeApplicationType As Common.OfficeApplicationType

    ''' <summary>
    ''' Provides access to the cached Item Custom Properties for the current item.
    ''' </summary>
    Private _itemCustomProperties As ItemCustomProperties

    ''' <summary>
    ''' Identifies the host that makes the Add-In load.
    ''' </summary>
    Public ReadOnly Property OfficeApplicationType() As Common.OfficeApplicationType
        Get
            Return _officeApplicationType
        End Get
    End Property

    ''' <summary>
    ''' Provides access to the underlying ItemCustomProperties object.
    ''' </summary>
    Protected Friend Property CustomProperties() As ItemCustomProperties
        Get
            ' Built on first read from GetActiveItem() and cached from then on, even if the active
            ' item later changes. The base GetActiveItem returns Nothing, so unless it is
            ' overridden the cache wraps Nothing.
            If _itemCustomProperties Is Nothing Then
                _itemCustomProperties = New ItemCustomProperties(GetActiveItem())
            End If

            Return _itemCustomProperties
        End Get
        Set(ByVal value As ItemCustomProperties)
            ' Assigning Nothing clears the cache, so the next read rebuilds it from whatever
            ' GetActiveItem returns at that moment.
            _itemCustomProperties = value
        End Set
    End Property

    Protected Friend Overridable Sub SendKeyTip()

    End Sub

    Public Overridable Property CurrentItemIndex As Integer
        Get
            ' The base class always reports 1 and discards assigned values.
            Return 1
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Public Overridable ReadOnly Property SelectedItems As Microsoft.Office.Interop.Outlook.Selection
        Get
            Return Nothing
        End Get
    End Property

    Public Overridable Property CalvetroTaskPaneManager() As CalvetroTaskPaneManager
        Get
            Return Nothing
        End Get
        Set(ByVal value As CalvetroTaskPaneManager)

        End Set
    End Property

    Public Overridable Sub EnableDisableLoginControls(ByVal enable As Boolean)
    End Sub


    ''' <summary>
    ''' Walks every tab, group and item of the given ribbon and sets Enabled. CalvetroRibbon must
    ''' not be Nothing, or the first loop throws. Only one level below an item is visited, and only
    ''' for split buttons and menus.
    ''' </summary>
    Protected Overridable Sub SetRibbonControlsEnabledProperties(ByVal CalvetroRibbon As Microsoft.Office.Tools.Ribbon.RibbonBase, ByVal IsEnable As Boolean, Optional ByVal TagStartWith As String = "", Optional ByVal ActiveItem As Object = Nothing)
        Dim ItemName As String
        Dim ribbonTabLoop As Microsoft.Office.Tools.Ribbon.RibbonTab
        Dim ribbonGroupLoop As Microsoft.Office.Tools.Ribbon.RibbonGroup
        Dim ribbonItemLoop As Object
        Dim ribbonItemDropDown As Microsoft.Office.Tools.Ribbon.RibbonControl
        Dim ribbonMenuDropDown As Microsoft.Office.Tools.Ribbon.RibbonControl
        For Each ribbonTabLoop In CalvetroRibbon.Tabs
            For Each ribbonGroupLoop In ribbonTabLoop.Groups
                For Each ribbonItemLoop In ribbonGroupLoop.Items
                    ' With no prefix there is no filter, and every top-level item is changed.
                    If (Not String.IsNullOrEmpty(TagStartWith)) Then
                        ' A non-empty Tag wins over Name, so an item is matched by Name only when
                        ' its Tag is Nothing or empty. The access is late-bound because the loop
                        ' variable is Object.
                        If (Not String.IsNullOrEmpty(ribbonItemLoop.Tag)) Then
                            ItemName = ribbonItemLoop.Tag
                        Else
                            ItemName = ribbonItemLoop.Name
                        End If

                        ' Example with TagStartWith "Doc": Tag "DocSave" is changed; Tag empty
                        ' with Name "DocOpen" is changed; Tag "SaveDoc" with Name "DocX" is left
                        ' alone because the Tag decides. The comparison is case-sensitive.
                        If (ItemName.ToString().StartsWith(TagStartWith)) Then
                            ribbonItemLoop.Enabled = IsEnable
                        End If
                    Else
                        ribbonItemLoop.Enabled = IsEnable
                    End If

                    ' Each child of a split button is matched on its own Tag or Name, so a child
                    ' can change while its parent does not, or the other way round.
                    If (TypeOf ribbonItemLoop Is Microsoft.Office.Tools.Ribbon.RibbonSplitButton) Then
                        For Each ribbonItemDropDown In CType(ribbonItemLoop, Microsoft.Office.Tools.Ribbon.RibbonSplitButton).Items
                            If (Not String.IsNullOrEmpty(TagStartWith)) Then
                                ' In filtered mode, Nothing children are skipped and separators
                                ' are never touched. Without a filter, every child is set,
                                ' separators included.
                                If (ribbonItemDropDown IsNot Nothing) Then
                                    If (Not String.IsNullOrEmpty(ribbonItemDropDown.Tag)) Then
                                        ItemName = ribbonItemDropDown.Tag
                                    Else
                                        ItemName = ribbonItemDropDown.Name
                                    End If

                                    If (ItemName.ToString().StartsWith(TagStartWith) AndAlso Not TypeOf ribbonItemDropDown Is Microsoft.Office.Tools.Ribbon.RibbonSeparator) Then
                                        ribbonItemDropDown.Enabled = IsEnable
                                    End If
                                End If

                            Else
                                ribbonItemDropDown.Enabled = IsEnable
                            End If
                        Next
                    End If


                    ' Menus get the same treatment as split buttons. A menu nested inside a menu
                    ' is not walked, so its items keep their current state.
                    If (TypeOf ribbonItemLoop Is Microsoft.Office.Tools.Ribbon.RibbonMenu) Then
                        For Each ribbonMenuDropDown In CType(ribbonItemLoop, Microsoft.Office.Tools.Ribbon.RibbonMenu).Items
                            If (Not String.IsNullOrEmpty(TagStartWith)) Then
                                If (ribbonMenuDropDown IsNot Nothing) Then
                                    If (Not String.IsNullOrEmpty(ribbonMenuDropDown.Tag)) Then
                                        ItemName = ribbonMenuDropDown.Tag
                                    Else
                                        ItemName = ribbonMenuDropDown.Name
                                    End If

                                    If (ItemName.ToString().StartsWith(TagStartWith) AndAlso Not TypeOf ribbonMenuDropDown Is Microsoft.Office.Tools.Ribbon.RibbonSeparator) Then
                                        ribbonMenuDropDown.Enabled = IsEnable
                                    End If
                                End If

                            Else
                                ribbonMenuDropDown.Enabled = IsEnable
                            End If
                        Next
                    End If

                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Empty in the base class; a subclass can forward to the ribbon-taking overload using its own
    ''' ribbon.
    ''' </summary>
    Protected Friend Overridable Sub SetRibbonControlsEnabledProperties(ByVal enable As Boolean)

    End Sub

    ''' <summary>
    ''' Mirrors the Enabled walker with the same prefix rules and separator handling, but sets
    ''' Visible, and also changes group visibility after each group's items.
    ''' </summary>
    Protected Overridable Sub SetRibbonControlsVisibleProperties(ByVal CalvetroRibbon As Microsoft.Office.Tools.Ribbon.RibbonBase, ByVal IsVisible As Boolean, Optional ByVal TagStartWith As String = "", Optional ByVal ActiveItem As Object = Nothing)
        Dim ItemName As String
        Dim ribbonTabLoop As Microsoft.Office.Tools.Ribbon.RibbonTab
        Dim ribbonGroupLoop As Microsoft.Office.Tools.Ribbon.RibbonGroup
        Dim ribbonItemLoop As Object
        Dim ribbonItemDropDown As Microsoft.Office.Tools.Ribbon.RibbonControl
        Dim ribbonMenuDropDown As Microsoft.Office.Tools.Ribbon.RibbonControl
        For Each ribbonTabLoop In CalvetroRibbon.Tabs
            For Each ribbonGroupLoop In ribbonTabLoop.Groups
                For Each ribbonItemLoop In ribbonGroupLoop.Items
                    If (Not String.IsNullOrEmpty(TagStartWith)) Then
                        If (Not String.IsNullOrEmpty(ribbonItemLoop.Tag)) Then
                            ItemName = ribbonItemLoop.Tag
                        Else
                            ItemName = ribbonItemLoop.Name
                        End If

                        If (ItemName.ToString().StartsWith(TagStartWith)) Then
                            ' Visible is reached late-bound through Object, and VB member names
                            ' are case-insensitive, so the lowercase spelling binds to Visible.
                            ribbonItemLoop.visible = IsVisible
                        End If
                    Else
                        ribbonItemLoop.visible = IsVisible
                    End If

                    If (TypeOf ribbonItemLoop Is Microsoft.Office.Tools.Ribbon.RibbonSplitButton) Then
                        For Each ribbonItemDropDown In CType(ribbonItemLoop, Microsoft.Office.Tools.Ribbon.RibbonSplitButton).Items
                            If (Not String.IsNullOrEmpty(TagStartWith)) Then
                                If (ribbonItemDropDown IsNot Nothing) Then
                                    If (Not String.IsNullOrEmpty(ribbonItemDropDown.Tag)) Then
                                        ItemName = ribbonItemDropDown.Tag
                                    Else
                                        ItemName = ribbonItemDropDown.Name
                                    End If

                                    If (ItemName.ToString().StartsWith(TagStartWith) AndAlso Not TypeOf ribbonItemDropDown Is Microsoft.Office.Tools.Ribbon.RibbonSeparator) Then
                                        ribbonItemDropDown.Visible = IsVisible
                                    End If
                                End If

                            Else
                                ribbonItemDropDown.Visible = IsVisible
                            End If
                        Next
                    End If


                    If (TypeOf ribbonItemLoop Is Microsoft.Office.Tools.Ribbon.RibbonMenu) Then
                        For Each ribbonMenuDropDown In CType(ribbonItemLoop, Microsoft.Office.Tools.Ribbon.RibbonMenu).Items
                            If (Not String.IsNullOrEmpty(TagStartWith)) Then
                                If (ribbonMenuDropDown IsNot Nothing) Then
                                    If (Not String.IsNullOrEmpty(ribbonMenuDropDown.Tag)) Then
                                        ItemName = ribbonMenuDropDown.Tag
                                    Else
                                        ItemName = ribbonMenuDropDown.Name
                                    End If

                                    If (ItemName.ToString().StartsWith(TagStartWith) AndAlso Not TypeOf ribbonMenuDropDown Is Microsoft.Office.Tools.Ribbon.RibbonSeparator) Then
                                        ribbonMenuDropDown.Visible = IsVisible
                                    End If
                                End If

                            Else
                                ribbonMenuDropDown.Visible = IsVisible
                            End If
                        Next
                    End If

                Next

                ' Group visibility follows IsVisible for every group whose Tag does not start
                ' with "CalvetroSynergyEnterpriseGroup". This happens even when TagStartWith is
                ' set and no item in the group matched, so a filtered call can still show or
                ' hide whole groups. Groups tagged with that prefix keep their current
                ' visibility.
                If (Not Convert.ToString(ribbonGroupLoop.Tag).StartsWith("CalvetroSynergyEnterpriseGroup")) Then
                    ribbonGroupLoop.Visible = IsVisible
                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Empty in the base class, like the other parameterless ribbon hooks below.
    ''' </summary>
    Protected Friend Overridable Sub SetRibbonControlsVisibleProperties(ByVal visible As Boolean)

    End Sub

    Protected Friend Overridable Sub SetRibbonViewButtonEnabledProperty(ByVal enable As Boolean)

    End Sub

    Public Overridable Sub RefreshRibbonControlLabelAndImage(Optional ByVal IsVisible As Boolean = False)

    End Sub

    ''' <summary>
    ''' License check failed.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Overridable Sub LicenseCheckFailed()

    End Sub

    Public Overridable Sub CheckIsAllowExecuteAddInActions(Optional ByVal ActiveDocumentClosed As Boolean = False)

    End Sub

    ''' <summary>
    ''' Like the other Get accessors below, this returns Nothing in the base class, so callers of an
    ''' unextended helper must cope with Nothing.
    ''' </summary>
    Public Overridable Function GetCalvetroAddIn() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns False in the base class.
    ''' </summary>
    Public Overridable Function HasActiveDocument() As Boolean
        Return False
    End Function

    Public Overridable Function GetActiveApplication() As Object
        Return Nothing
    End Function


    Public Overridable Function GetActiveItem() As Object
        Return Nothing
    End Function

    Public Overridable Function GetOfficeWrapper() As OfficeWrapper
        Return Nothing
    End Function

    Public Overridable Function GetCalvetroTaskPaneManager() As CalvetroTaskPaneManager
        Return Nothing
    End Function

    Public Overridable Function GetCustomTaskPanes() As Microsoft.Office.Tools.CustomTaskPaneCollection
        Return Nothing
    End Function

    Public Overridable Function GetRibbon() As Microsoft.Office.Tools.Ribbon.RibbonBase
        Return Nothing
    End Function

    Public Overridable Function GetWordDocument() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing in the base class.
    ''' </summary>
    Public Overridable ReadOnly Property Data() As Dictionary(Of String, Object)
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' In the base class every slot reads as Nothing and writes are dropped. The indexers below
    ''' therefore do nothing useful until a subclass overrides this.
    ''' </summary>
    Public Overridable Property Data(ByVal field As Integer) As Object
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)

        End Set
    End Property

    ''' <summary>The data slot field of the active item: uiHelper(DataFields.DocumentData).</summary>
    Default Public Property Item(ByVal field As Integer) As Object
        Get
            ' The indexers are not Overridable; they forward to Data so that overriding Data alone
            ' changes how they read and write.
            Return Data(field)
        End Get
        Set(ByVal value As Object)
            Data(field) = value
        End Set
    End Property

    ''' <summary>The same slot named by its index: uiHelper(By.Index, 0).</summary>
    Default Public Property Item(ByVal by As By, ByVal field As Integer) As Object
        Get
            ' The By argument is not read; uiHelper(By.Index, 0) and uiHelper(0) reach the same
            ' Data(0).
            Return Data(field)
        End Get
        Set(ByVal value As Object)
            Data(field) = value
        End Set
    End Property

    ''' <summary>The named data value of the active item: uiHelper("CheckedOutFromOA").</summary>
    Default Public Property Item(ByVal field As String) As Object
        Get
            ' Resolves to the String overload of Data, which is separate from the integer slots.
            Return Data(field)
        End Get
        Set(ByVal value As Object)
            Data(field) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing for every key in the base class and discards writes.
    ''' </summary>
    Public Overridable Property Data(ByVal field As String) As Object
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)

        End Set
    End Property

    Public Overridable ReadOnly Property OfficeDocumentHelper() As IOfficeDocumentHelper
        Get
            Return Nothing
        End Get
    End Property

    Public Overridable Function GetMainWindow() As IntPtr
        ' Returns IntPtr.Zero when the current process has no main window.
        Return Process.GetCurrentProcess().MainWindowHandle
    End Function

#Region "Action method"

#Region "Action method after open document, attachment"

    ''' <summary>
    ''' Actions methods before open.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Overridable Function BeforeOpenDocument() As Boolean
        ' Each Before hook here returns True and each After hook returns its argument unchanged,
        ' so a subclass that skips a hook leaves the caller's result as computed.
        Return True
    End Function

    Protected Friend Overridable Function BeforeOpenLogin() As Boolean
        Return True
    End Function

    Protected Friend Overridable Function AfterOpenLogin(ByVal loginOk As Boolean) As Boolean
        ' Passing the login result straight back means a failed login stays failed unless a
        ' subclass overrides this.
        Return loginOk
    End Function

    Protected Friend Overridable Function BeforeOpenLicenseCheck() As Boolean
        Return True
    End Function

    Protected Friend Overridable Function AfterOpenLicenseCheck(ByVal licenseCheckOk As Boolean) As Boolean
        Return licenseCheckOk
    End Function


    Protected Friend Overridable Function BeforeOpenPrepareDocumentData() As Boolean
        Return True
    End Function

    Protected Friend Overridable Function AfterOpenPrepareDocumentData(ByVal prepareDocumentDataOk As Boolean) As Boolean
        Return prepareDocumentDataOk
    End Function

    Protected Friend Overridable Function BeforeOpenShowOpenDocumentForm() As Boolean
        Return True
    End Function

    Protected Friend Overridable Function AfterOpenShowOpenDocumentForm(ByVal showOpenDocumentFormOk As Boolean) As Boolean
        Return showOpenDocumentFormOk
    End Function


    Protected Friend Overridable Function BeforeOpen() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Actions after open.
    ''' </summary>
    ''' <param name="saveOk"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Overridable Function AfterOpen(ByVal saveOk As Boolean) As Boolean
        Return saveOk
    End Function

    Protected Friend Overridable Function AfterOpenDocument(ByVal openDocumentOk As Boolean) As Boolean
        Return openDocumentOk
    End Function

#End Region


#Region "Action method before save, after save"

    ''' <summary>
    ''' Actions methods before save.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Overridable Function BeforeSaveDocument(Optional ByVal method As SaveMethod = SaveMethod.QuickSave) As Boolean
        ' The save method defaults to QuickSave when the caller gives none.
        Return True
    End Function

    ''' <summary>
    ''' Actions after save.
    ''' </summary>
    ''' <param name="saveDocumentOk"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Overridable Function AfterSaveDocument(ByVal saveDocumentOk As Boolean, Optional ByVal method As SaveMethod = SaveMethod.QuickSave) As Boolean
        ' Returns the caller's save result unchanged in the base class.
        Return saveDocumentOk
    End Function

#End Region


#Region "Actions before view"

    ''' <summary>
    ''' Actions before view.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Overridable Sub BeforeViewDocument()

    End Sub

    ''' <summary>
    ''' Actions after view.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Overridable Sub AfterViewDocument()

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Shows a modal MessageBox captioned with term 34430 and returns the user's choice. An
    ''' internal message is replaced with the generic term 16120 unless debug is on; with debug on,
    ''' the caller's text is shown unchanged.
    ''' </summary>
    Public Shared Function ShowMessage(ByVal text As String, ByVal messageType As MessageType, Optional ByVal IsInternalUsedMessage As Boolean = False) As DialogResult
        ' If debug mode set off
        If IsInternalUsedMessage AndAlso (Not OfficeCore.Setting.Debug) Then
            ' Set the Message text ID_STR16120 please contact your systems administrator for more information
            text = OfficeCore.Term.String(16120, "Please contact your system administrator for more information")
        End If

        ' A MessageType value outside the three cases matches nothing, and the function returns
        ' the default DialogResult.None without showing anything.
        Select Case messageType
            Case MessageType.Error
                Return MessageBox.Show(text, OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case MessageType.Information
                Return MessageBox.Show(text, OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case MessageType.Question
                ' Only this case can return Yes or No; the others return OK.
                Return MessageBox.Show(text, OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End Select
    End Function

    ''' <summary>
    ''' Returns False when the address is invalid, or when the item is missing before or after
    ''' viewing. Otherwise it returns True, including after any exception that is not an
    ''' OfficeApplicationException, which is reported with a generic error message.
    ''' </summary>
    Public Shared Function ShowInWebBrowser(ByVal browser As StandardWebBrowser, ByVal websiteAddress As String, ByVal key As String, ByVal keyShowInTitle As String, ByVal officeType As Common.OfficeApplicationType) As Boolean
        Try
            ' Checks parameters.
            If String.IsNullOrEmpty(websiteAddress) Then
                Throw New ArgumentNullException("websiteAddress")
            End If
            If String.IsNullOrEmpty(key) Then
                Throw New ArgumentNullException("key")
            End If

            ' Checks the Web address.
            If (Not Client.Utils.StringUtil.IsValidURL(websiteAddress)) Then
                ShowMessage("Web address is not valid.", MessageType.Error)
                Exit Function
            End If

            Dim headerText As String = ""
            Dim urlCreator As Client.UrlCreator = Nothing

            Select Case browser
                Case StandardWebBrowser.Document
                    ' In both cases key must be GUID text; otherwise New Guid throws
                    ' FormatException, which the general Catch at the end handles.
                    Dim _documentId As Guid = New Guid(key)
                    If (Not DocumentBusinessLayer.CheckExistsInServerByDocumentId(_documentId)) Then
                        ' Otherwise, show a message and then exit.
                        ShowMessage(OfficeCore.Term.String(36361, "This Calvetro Synergy Enterprise email message is not available anymore."), MessageType.Information)
                        Return False
                    Else
                        ' The header is set only for Outlook mail; for other host types it stays
                        ' empty.
                        If officeType = Common.OfficeApplicationType.OutlookMail Then
                            headerText = OfficeCore.Term.String(5804, "E-Mail")
                        End If
                        ' The document page gets the key as DocumentID.
                        urlCreator = New Client.UrlCreator("DocView.aspx")
                        urlCreator.Add("DocumentID", key)
                    End If

                Case StandardWebBrowser.Request
                    Dim requestId As Guid = New Guid(key)
                    If (Not RequestBusinessLayer.CheckExistsInServerByRequestId(requestId)) Then
                        ' Otherwise, show a message and then exit.
                        ShowMessage(OfficeCore.Term.String(36361, "This Calvetro Synergy Enterprise email message is not available anymore."), MessageType.Information)
                        Return False
                    Else
                        headerText = OfficeCore.Term.String(16, "Request")

                        ' The title ID is reformatted only for requests, and only requests put it
                        ' in FormHeaderID.
                        keyShowInTitle = Client.Utils.StringUtil.FormatHumanID(keyShowInTitle)
                        urlCreator = New Client.UrlCreator("WflRequest.aspx")
                        urlCreator.Add("ID", CStr(key))
                        urlCreator.Add("BCAction", 1)
                    End If

            End Select

            ' We don't want the browser to open as a new window.

            If Not urlCreator Is Nothing Then
                ' Both page kinds get IsModal=1 and Source=1 after their own parameters.
                urlCreator.Add("IsModal", 1)
                urlCreator.Add("Source", 1)
            End If
            Dim browserForm As New BrowserForm()
            With browserForm
                .FormHeaderText = headerText
                Select Case browser
                    Case StandardWebBrowser.Request
                        .FormHeaderID = keyShowInTitle
                End Select

                ' The address is joined as websiteAddress, then "/docs/", then the query, so a
                ' websiteAddress ending in a slash produces a double slash.
                .WebBrowser.Navigate(websiteAddress & "/docs/" & urlCreator.ToString())
                Do
                    ' Pumping messages here lets the WebBrowser load on this thread until the page
                    ' is complete and idle, so the dialog opens on a loaded page. Other queued UI
                    ' events can also run during this wait.
                    Application.DoEvents()
                Loop While .WebBrowser.ReadyState <> WebBrowserReadyState.Complete OrElse .WebBrowser.IsBusy

                ' Blocks until the user closes the browser dialog.
                ShowFormDialog(browserForm)
            End With


            Select Case browser
                Case StandardWebBrowser.Document
                    ' The server is checked again after the dialog closes, so the caller gets
                    ' False if the document or request no longer exists by then.
                    Dim _documentId As Guid = New Guid(key)
                    If (Not DocumentBusinessLayer.CheckExistsInServerByDocumentId(_documentId)) Then
                        Return False
                    End If

                Case StandardWebBrowser.Request
                    Dim requestId As Guid = New Guid(key)
                    If (Not RequestBusinessLayer.CheckExistsInServerByRequestId(requestId)) Then
                        Return False
                    End If
            End Select

            If Not browserForm Is Nothing Then
                ' A second BrowserForm's browser is pointed at the site's Home.aspx page, and then
                ' the dialog form is closed.
                Dim browser_Home As New BrowserForm()
                browser_Home.WebBrowser.Show()
                browser_Home.WebBrowser.Navigate(websiteAddress & "/docs/Home.aspx")

                browserForm.Close()
            End If
        Catch ex As OfficeApplicationException
            ' OfficeApplicationException reaches the caller; every other exception gives the
            ' generic error and then falls through to Return True.
            Throw ex
        Catch ex As Exception
            ShowMessage("Unable to show content from Calvetro Synergy Enterprise. ", MessageType.Error)
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Makes the current foreground window the dialog's owner by wrapping its handle in a
    ''' NativeWindow, then returns the DialogResult boxed as Object.
    ''' </summary>
    Public Shared Function ShowFormDialog(ByRef form As System.Windows.Forms.Form, ByVal parentWindowHandle As IntPtr) As Object
        Dim ReturnValue As DialogResult
        Dim win32Wrapper As New NativeWindow()
        Try
            win32Wrapper.AssignHandle(GetForegroundWindow())

            ReturnValue = form.ShowDialog(win32Wrapper)

            ' Focus goes back to the owner window only after ShowDialog returns, that is, after
            ' the user closes the form.
            SetFocusAPI(win32Wrapper.Handle)

            ' ReleaseHandle detaches the NativeWindow from the foreign window so the wrapper stops
            ' intercepting its messages.
            win32Wrapper.ReleaseHandle()
        Catch ex As Exception
            ' If any step above throws, the form is shown again with no explicit owner.
            ReturnValue = form.ShowDialog()
        End Try
        Return ReturnValue
    End Function

    Public Shared Function ShowFormDialog(ByRef form As System.Windows.Forms.Form) As DialogResult
        ' The Object result from the two-argument overload is converted back to DialogResult here.
        Return ShowFormDialog(form, Process.GetCurrentProcess().MainWindowHandle())
    End Function

End Class
