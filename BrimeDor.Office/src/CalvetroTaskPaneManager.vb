' A user control hosted in an Office custom task pane that opens plug-ins by name, shows one at a
' time, and keeps browser-style Back, Forward and Home history. The constructor registers
' plug-ins, builds the PlugInManager and calls CreateCalvetroTaskPane, which adds the control to
' the pane collection and opens HomePlugIn. Opening a plug-in appends it to LoadedPlugIns, the
' combo box and the recent drop-down, then selects it. The selection change records history and
' calls ShowSelectedPlugIn. _UsedButtonNavigate tells that handler whether the change came from a
' toolbar button, which keeps forward history, or from a new navigation, which discards it.
Option Explicit On


Imports BrimeDor.Office.PlugInModel
Imports VS_Tools = Microsoft.Office.Tools
Imports BrimeDor.Office.PlugInModel.PlugInInfoLocation
Imports BrimeDor.Office.Controls


Public Class CalvetroTaskPaneManager

    ''' <summary>
    ''' Registry of plug-ins that can be opened by long name; rebuilt whenever a registration run
    ''' reports AvailablePlugInsUpdated.
    ''' </summary>
    Public AvailablePlugIns As PlugInManager
    ''' <summary>
    ''' Opened plug-in instances. Index i matches cboLoadedPlugIns.Items(i) and TSRecentPlugIns
    ''' drop-down item i, and both history lists store these indices, so removals must keep all of
    ''' them aligned as Clear_ForwardListAndRelatedPlugIns does.
    ''' </summary>
    Public LoadedPlugIns As ArrayList

    ''' <summary>
    ''' Nothing until CreateCalvetroTaskPane runs, and every method that touches it checks for
    ''' Nothing first; WithEvents lets the VisibleChanged handler close plug-ins when the pane is
    ''' hidden.
    ''' </summary>
    Private WithEvents _CtpCalvetroTaskPane As VS_Tools.CustomTaskPane
    Private _OfficeWrapper As BrimeDor.Office.OfficeWrapper
    Private _OfficeCustomTaskPanes As VS_Tools.CustomTaskPaneCollection
    Private _CalvetroRibbon As Object
    ''' <summary>
    ''' Combo indices in visiting order; the last entry is the plug-in currently shown, so Back
    ''' needs at least two entries.
    ''' </summary>
    Private _BackList As New ArrayList
    ''' <summary>
    ''' Indices popped off _BackList by Back; emptied by any navigation that does not come from the
    ''' toolbar buttons.
    ''' </summary>
    Private _ForwardList As New ArrayList
    ''' <summary>
    ''' Set True before a button-driven selection change so the SelectedIndexChanged handler keeps
    ''' forward history; the handler sets it back to False. While True, NavigateToPlugIn adds
    ''' nothing.
    ''' </summary>
    Private _UsedButtonNavigate As Boolean = False
    ''' <summary>
    ''' When True, ShowSelectedPlugIn calls Rebuild on an already started plug-in; set only by
    ''' TSBtnHomeCustomize and reset after one show.
    ''' </summary>
    Private _RebuildPlugIn As Boolean = False

    ''' <summary>
    ''' Height left for a plug-in after the visible strips and a 10 pixel gap. For example, a 600
    ''' high control with a 25 high tool strip and a 22 high status strip gives 600 - 25 - 22 - 10 =
    ''' 543; with both strips hidden it gives 590.
    ''' </summary>
    ReadOnly Property PlugInSize() As System.Drawing.Size
        Get

            Dim iHeightToolStrip As Integer = 0
            Dim iHeightStatusStrip As Integer = 0
            Dim addSpaceBetweenPlugInCO As Integer = 10

            If Me.ETPToolStrip.Visible = True Then
                iHeightToolStrip = Me.ETPToolStrip.Height
            End If

            If Me.ETPStatusStrip.Visible = True Then
                iHeightStatusStrip = Me.ETPStatusStrip.Height
            End If

            Return New System.Drawing.Size(Me.Size.Width, Me.Size.Height - iHeightToolStrip - iHeightStatusStrip - addSpaceBetweenPlugInCO)

        End Get

    End Property

    ''' <summary>
    ''' No exception leaves the constructor: any failure shows a message box and disposes the
    ''' control, so the caller gets a disposed instance.
    ''' </summary>
    Public Sub New(ByVal serviceUrl As String, ByVal officeWrapper As BrimeDor.Office.OfficeWrapper, ByVal eCustomTaskPanes As VS_Tools.CustomTaskPaneCollection, ByVal eRibbon As Object, ByVal showToolStrip As Boolean, ByVal showStatusStrip As Boolean)
        InitializeComponent()

        _CalvetroRibbon = eRibbon
        _OfficeWrapper = officeWrapper
        _OfficeCustomTaskPanes = eCustomTaskPanes

        ' Left Nothing so that the guard in CreateCalvetroTaskPane creates the pane on the first
        ' call.
        _CtpCalvetroTaskPane = Nothing

        Me.ETPToolStrip.Visible = showToolStrip
        Me.ETPStatusStrip.Visible = showStatusStrip

        Try
            ' The progress bar is shown only while a registration run is in progress.
            Me.TSBtnPlugInsRegistration.Visible = False
            Me.ETPStatusStripProgressBar.Visible = False
            Me.TSRecentPlugIns.Visible = False

            Me.ETPToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
            Me.ETPToolStrip.Renderer = New BrimeDor.Office.NoBorderToolStripRenderer

            'AutomaticalyRegisterPlugIns must load before PlugInsCollection Instantiation
            Dim plgIns As New PlugInsRegistration(_OfficeWrapper, Me, Me.ETPStatusStripProgressBar)
            plgIns.AutomaticalyRegisterPlugIns(True)

            AvailablePlugIns = New PlugInManager(_OfficeWrapper)
            LoadedPlugIns = New ArrayList

            OfficeCore.LoadSharedImageResources()
            CreateCalvetroTaskPane()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Show Calvetro Task Pane")
            FailedToCreateETP()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the main constructor with both the tool strip and the status strip shown.
    ''' </summary>
    Public Sub New(ByVal serviceUrl As String, ByVal officeWrapper As BrimeDor.Office.OfficeWrapper, ByVal eCustomTaskPanes As VS_Tools.CustomTaskPaneCollection, ByVal eRibbon As Object)
        Me.New(serviceUrl, officeWrapper, eCustomTaskPanes, eRibbon, True, True)
    End Sub

    ''' <summary>
    ''' DoLogIn is called only when no user is logged in; the result is True on both paths.
    ''' </summary>
    Private Function IsUserLogin() As Boolean
        If OfficeCore.IsCurrentUserLogedIn() = False Then
            OfficeCore.DoLogIn()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Releases the window handle and disposes the control after a failed construction.
    ''' </summary>
    Private Sub FailedToCreateETP()
        Me.DestroyHandle()
        Me.Dispose()
    End Sub

    <STAThread()> _
    Shared Sub Main()
        Application.EnableVisualStyles()

    End Sub

    ''' <summary>
    ''' Only makes an existing pane visible; it does not create one, so CreateCalvetroTaskPane must
    ''' have run first. Exceptions are swallowed.
    ''' </summary>
    Public Sub ShowCalvetroTaskPane()
        Try
            If Not _CtpCalvetroTaskPane Is Nothing AndAlso _CtpCalvetroTaskPane.Visible = False Then
                _CtpCalvetroTaskPane.Visible = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs at most once per pane: later calls leave the pane, the history and the loaded plug-ins
    ''' untouched. On a first call it sizes the pane, retries registration if no plug-in is
    ''' available, resets history and opens HomePlugIn. Any exception hides the pane.
    ''' </summary>
    Public Sub CreateCalvetroTaskPane()
        Try
            If Not _CtpCalvetroTaskPane Is Nothing Then
                Exit Try
            End If

            ' The control itself becomes the pane content; the pane width is then matched to the
            ' control's 305 pixels.
            _CtpCalvetroTaskPane = _OfficeCustomTaskPanes.Add(Me, "Calvetro Task Pane")
            Me.Width = 305
            _CtpCalvetroTaskPane.Width = Me.Width

            'For showing PlugIn viewes we show the task Pane.
            'We do not call this method, so we need to check here what should we do with plugIns.xml.
            If AvailablePlugIns.Count() = 0 Then
                ' An empty registry at this point means the constructor's registration found
                ' nothing, so registration is run again with the progress bar visible.
                Me.ETPStatusStripProgressBar.Visible = True
                Dim plugIns As New PlugInsRegistration(_OfficeWrapper, Me, Me.ETPStatusStripProgressBar)
                plugIns.AutomaticalyRegisterPlugIns(True)
                ' The manager is rebuilt only when registration changed something; otherwise the
                ' existing, empty one is kept.
                If plugIns.AvailablePlugInsUpdated Then
                    'Udate Lists
                    AvailablePlugIns = New PlugInManager(_OfficeWrapper)
                End If
                Me.ETPStatusStripProgressBar.Visible = False
            End If

            ' Resets history and opens HomePlugIn, and the selection change then shows it;
            ' CheckButtons runs after so the Back and Forward buttons reflect the new lists.
            SetStartUpPlugInsItem()
            CheckButtons()
        Catch ex As Exception
            HideCalvetroTaskPane()
        End Try
    End Sub

    ''' <summary>
    ''' Hiding before removal raises VisibleChanged, which closes every loaded plug-in before the
    ''' pane leaves the collection.
    ''' </summary>
    Public Sub CloseCalvetroTaskPane()
        Try
            If Not _CtpCalvetroTaskPane Is Nothing Then
                Me._CtpCalvetroTaskPane.Visible = False
                _OfficeCustomTaskPanes.Remove(_CtpCalvetroTaskPane)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Hiding raises VisibleChanged, which closes every loaded plug-in; the instances stay in
    ''' LoadedPlugIns and in the combo box.
    ''' </summary>
    Public Sub HideCalvetroTaskPane()
        Try
            If Not _CtpCalvetroTaskPane Is Nothing Then
                _CtpCalvetroTaskPane.Visible = False
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Public entry point and the handler attached to each shown plug-in's EventNavigateTo. The
    ''' current plug-in may refuse through AllowNavigation. Clearing the flag makes the resulting
    ''' selection change discard forward history.
    ''' </summary>
    Public Sub NavigateTo(ByVal assemblyPlugInLongName As String, Optional ByVal paramList As System.Collections.SortedList = Nothing)
        If AllowNavigation() Then
            _UsedButtonNavigate = False
            NavigateToPlugIn(assemblyPlugInLongName, paramList)
        End If

    End Sub

    ''' <summary>
    ''' An empty name or a name not in AvailablePlugIns is ignored. Otherwise an entry is appended
    ''' even if that name is already loaded, and selecting the new last index fires
    ''' SelectedIndexChanged. For example, with two plug-ins loaded the new one gets index 2, and 2
    ''' is pushed onto _BackList.
    ''' </summary>
    Private Sub NavigateToPlugIn(ByVal assemblyPlugInLongName As String, Optional ByVal paramList As System.Collections.SortedList = Nothing)
        If Len(assemblyPlugInLongName) = 0 Then
            Exit Sub
        End If
        If _UsedButtonNavigate = False Then
            If AvailablePlugIns.Contains(assemblyPlugInLongName) Then
                Dim PlugInBase As IPlugIn = AvailablePlugIns.PlugIn(assemblyPlugInLongName)
                ' Parameters are stored before selection because ShowSelectedPlugIn passes them to
                ' Start.
                PlugInBase.CallParameters = paramList
                Me.LoadedPlugIns.Add(PlugInBase)
                Me.cboLoadedPlugIns.Items.Add(assemblyPlugInLongName)
                Me.cboLoadedPlugIns.SelectedIndex = Me.cboLoadedPlugIns.Items.Count - 1

                ' The recent drop-down must stay index-aligned with the combo items, since forward
                ' clean-up removes the same index from both.
                Me.TSRecentPlugIns.DropDownItems.Add(assemblyPlugInLongName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces both history lists, then opens HomePlugIn as a new navigation, so the home index
    ''' becomes the only _BackList entry.
    ''' </summary>
    Private Sub SetStartUpPlugInsItem()
        'This is the way for reset back and forewart arrays 
        If IsNothing(_BackList) = False Then
            _BackList = New ArrayList
        End If
        If IsNothing(_ForwardList) = False Then
            _ForwardList = New ArrayList
        End If
        _UsedButtonNavigate = False 'First time there is no use of any Navigation arrows. So this should also be the case here. 
        NavigateToPlugIn(HomePlugIn)
    End Sub

    Private Sub cboLoadedPlugIns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLoadedPlugIns.SelectedIndexChanged

        ' Index -1 occurs when the items are cleared or when Home selects a name that is not in
        ' the list; nothing is recorded for it.
        If Me.cboLoadedPlugIns.SelectedIndex < 0 Then
            Exit Sub
        End If

        ' A selection equal to both of the last two entries is neither recorded nor shown again.
        ' For example, [0, 2, 2] with 2 selected exits here, while [0, 2] with 2 selected becomes
        ' [0, 2, 2].
        If _BackList.Count > 1 Then
            If _BackList(_BackList.Count - 1) = Me.cboLoadedPlugIns.SelectedIndex And _
               _BackList(_BackList.Count - 2) = Me.cboLoadedPlugIns.SelectedIndex Then
                Exit Sub
            End If
        End If

        ' Recorded before showing, because Back and CheckButtons rely on the last entry being the
        ' plug-in on screen.
        _BackList.Add(Me.cboLoadedPlugIns.SelectedIndex)

        If _UsedButtonNavigate = False Then
            Clear_ForwardListAndRelatedPlugIns()
        End If

        ShowSelectedPlugIn()

        CheckButtons()
        _UsedButtonNavigate = False
        _RebuildPlugIn = False
        DebugPrintBackAnd_ForwardList("cboLoadedPlugIns_SelectedIndexChanged")

    End Sub

    ''' <summary>
    ''' Walks every loaded plug-in. The selected one gets the NavigateTo handler and is either shown
    ''' again or started and added to Controls; every other started one is hidden and loses the
    ''' handler. Exceptions end the walk silently.
    ''' </summary>
    Private Sub ShowSelectedPlugIn()
        If Me.cboLoadedPlugIns.SelectedIndex < 0 Then
            Exit Sub
        End If
        Try
            For Each PlugInBase As IPlugIn In LoadedPlugIns

                If Me.cboLoadedPlugIns.SelectedIndex = Me.LoadedPlugIns.IndexOf(PlugInBase) Then
                    If IsNothing(PlugInBase) Then
                        PlugInBase = AvailablePlugIns.PlugIn(Me.cboLoadedPlugIns.SelectedText)
                    End If

                    ' The handler is attached once while shown and removed once hidden, so only the
                    ' selected plug-in's EventNavigateTo reaches NavigateTo, once.
                    RemoveHandler PlugInBase.EventNavigateTo, AddressOf NavigateTo
                    AddHandler PlugInBase.EventNavigateTo, AddressOf NavigateTo
                    Dim plugInCO As IPlugInContainer = PlugInBase
                    If PlugInBase.Started Then
                        If Me.Controls.IndexOf(PlugInBase) > 0 Then 'could be zero.
                            ' Only set after the home page was customized, so a plug-in shown
                            ' again keeps its state otherwise.
                            If _RebuildPlugIn Then
                                PlugInBase.Rebuild()
                            End If
                            Me.Controls(Me.Controls.IndexOf(PlugInBase)).Visible = True
                            plugInCO.ContainerWidth = Me.Width
                            ' For example, a 700 high control gives a container height of 640.
                            plugInCO.ContainerHeight = Me.Height - 60
                        End If
                    Else
                        plugInCO.ContainerWidth = Me.Width
                        If Me.ETPToolStrip.Visible AndAlso Me.ETPStatusStrip.Visible Then
                            ' The 60 pixels are taken off only when both strips show; with either
                            ' strip hidden the plug-in gets the full height.
                            plugInCO.ContainerHeight = Me.Height - 60
                        Else
                            plugInCO.ContainerHeight = Me.Height
                        End If

                        ' Start runs once per instance, before the plug-in is added to Controls;
                        ' later selections take the Started branch.
                        PlugInBase.Start(PlugInBase.CallParameters)
                        Me.Controls.Add(PlugInBase)
                        If Me.ETPToolStrip.Visible = True Then
                            ' With the tool strip hidden the plug-in moves up by the strip height.
                            ' For example, a 25 high strip gives Top = 2.
                            Me.Controls(Me.Controls.IndexOf(PlugInBase)).Top = 27
                        Else
                            Me.Controls(Me.Controls.IndexOf(PlugInBase)).Top = 27 - Me.ETPToolStrip.Height
                        End If

                    End If 'PlugInBase.Started
                Else
                    If Not IsNothing(PlugInBase) Then
                        If PlugInBase.Started Then
                            If Me.Controls.IndexOf(PlugInBase) > 0 Then 'could be zero.
                                Me.Controls(Me.Controls.IndexOf(PlugInBase)).Visible = False
                            End If
                            RemoveHandler PlugInBase.EventNavigateTo, AddressOf NavigateTo
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' BeforeNavigateTo gives the current plug-in a chance to set AllowNavigation before it is
    ''' read. With no current plug-in, navigation is always allowed.
    ''' </summary>
    Private Function AllowNavigation() As Boolean
        Dim bResult As Boolean = True
        If Not IsNothing(CurrentLoadedPlugIn) Then
            CurrentLoadedPlugIn.BeforeNavigateTo()
            bResult = CurrentLoadedPlugIn.AllowNavigation
        End If
        Return bResult
    End Function

    Private Sub toolStripButtonForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnForward.Click
        Forward()
    End Sub

    ''' <summary>
    ''' For example, _ForwardList [2] and _BackList [0, 1]: selecting 2 runs the handler, which
    ''' pushes 2 onto _BackList to give [0, 1, 2] and keeps the forward list because the flag is
    ''' set; then 2 is removed from _ForwardList.
    ''' </summary>
    Private Sub Forward()
        If AllowNavigation() = False Then
            Exit Sub
        End If

        If _ForwardList.Count > 0 Then
            _UsedButtonNavigate = True
            Me.cboLoadedPlugIns.SelectedIndex = CInt(_ForwardList(_ForwardList.Count - 1))
            _ForwardList.RemoveAt(_ForwardList.Count - 1)
            CheckButtons()
        End If
        DebugPrintBackAnd_ForwardList("Forward")

    End Sub

    Private Sub toolStripButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnBack.Click
        Back()
    End Sub

    ''' <summary>
    ''' For example, _BackList [0, 1, 2]: 2 moves to _ForwardList, and selecting 1 makes the handler
    ''' push 1, giving [0, 1, 1]. Removing the last entry leaves [0, 1], with 1 on screen.
    ''' </summary>
    Private Sub Back()
        If AllowNavigation() = False Then
            Exit Sub
        End If

        If Me.cboLoadedPlugIns.SelectedIndex >= 0 And _BackList.Count > 1 Then

            Dim vTemp As Object = _BackList(_BackList.Count - 1)
            _BackList.RemoveAt(_BackList.Count - 1)
            _ForwardList.Add(vTemp)

            _UsedButtonNavigate = True
            Dim iPrevPlugInIndex As Integer = CInt(_BackList(_BackList.Count - 1))
            ' A -1 entry resets history to the current selection instead of selecting anything.
            If iPrevPlugInIndex <> -1 Then
                Me.cboLoadedPlugIns.SelectedIndex = iPrevPlugInIndex
                _BackList.RemoveAt(_BackList.Count - 1)
            Else 'HomeButtonIsClicked() Reset Back and Forward Strings
                _BackList.Clear()
                _BackList.Add(Me.cboLoadedPlugIns.SelectedIndex)
            End If
            CheckButtons()
        End If
        DebugPrintBackAnd_ForwardList("Back")
    End Sub

    ''' <summary>
    ''' With nothing loaded, Home opens HomePlugIn as a new navigation. Otherwise it selects the
    ''' first combo item named HomePlugIn, keeping forward history through the handler and then
    ''' clearing it explicitly. If Home is already selected, no change event fires and _BackList is
    ''' not updated.
    ''' </summary>
    Private Sub toolStripButtonHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnHome.Click

        If AllowNavigation() = False Then
            Exit Sub
        End If

        If cboLoadedPlugIns.Items.Count = 0 Then
            _UsedButtonNavigate = False
            NavigateToPlugIn(HomePlugIn)
        Else
            _UsedButtonNavigate = True
            Me.cboLoadedPlugIns.SelectedIndex = Me.cboLoadedPlugIns.Items.IndexOf(BrimeDor.Office.PlugInModel.PlugInInfoLocation.HomePlugIn)
            Clear_ForwardListAndRelatedPlugIns()
            CheckButtons()
        End If
        DebugPrintBackAnd_ForwardList("toolStripButtonHome_Click")
    End Sub

    Private Sub DebugPrintBackAnd_ForwardList(ByVal sectionCaption As String)
        For i As Integer = 0 To Me.cboLoadedPlugIns.Items.Count - 1
        Next

        For i As Integer = 0 To _BackList.Count - 1
        Next
        For i As Integer = 0 To _ForwardList.Count - 1
        Next
    End Sub

    ''' <summary>
    ''' Back needs two entries because the last entry is the plug-in already on screen.
    ''' </summary>
    Private Sub CheckButtons()
        If _ForwardList.Count < 1 Then
            Me.TSBtnForward.Enabled = False
        Else
            Me.TSBtnForward.Enabled = True
        End If

        If _BackList.Count < 2 Then
            Me.TSBtnBack.Enabled = False
        Else
            Me.TSBtnBack.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each forward index whose plug-in is not OneInstanceOnly is closed and removed from
    ''' LoadedPlugIns, the combo box, the recent drop-down and Controls, and larger _BackList
    ''' entries shift down. For example, removing index 1 turns _BackList [0, 3] into [0, 2].
    ''' Plug-ins that are OneInstanceOnly stay loaded, but the forward list is emptied either way.
    ''' </summary>
    Private Sub Clear_ForwardListAndRelatedPlugIns()
        Try
            ' Highest index first, so each removal leaves the indices still to be removed in place.
            _ForwardList.Sort()
            _ForwardList.Reverse()
            For i As Integer = 0 To _ForwardList.Count - 1
                If Not Me.LoadedPlugIns(CInt(_ForwardList(i))).PlugInInfo.OneInstanceOnly Then
                    Me.LoadedPlugIns(CInt(_ForwardList(i))).Close()
                    Me.LoadedPlugIns.RemoveAt(CInt(_ForwardList(i)))
                    Me.cboLoadedPlugIns.Items.RemoveAt(CInt(_ForwardList(i)))
                    Me.TSRecentPlugIns.DropDownItems.RemoveAt(CInt(_ForwardList(i)))
                    'Reorganize BackList: it is in visiting order, so every entry above the removed
                    'index moves down one.
                    For j As Integer = 0 To _BackList.Count - 1
                        If _BackList(j) > _ForwardList(i) Then _BackList(j) = _BackList(j) - 1
                    Next
                    Me.Controls.RemoveAt(_ForwardList(i) + 2)
                End If
            Next
            _ForwardList.Clear()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the registration dialog for manual registration; the registry is not rebuilt
    ''' afterwards.
    ''' </summary>
    Private Sub TSBtnPlugInsRegistration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnPlugInsRegistration.Click
        Dim plgIns As New PlugInsRegistration(_OfficeWrapper, Me, Nothing)
        plgIns.ManualyRegisterPlugIns()
        plgIns.ShowDialog()
        If plgIns.AvailablePlugInsUpdated Then
        End If
    End Sub

    ''' <summary>
    ''' Indexes LoadedPlugIns by the combo selection. An index of -1 or one out of range raises an
    ''' exception, which is turned into Nothing.
    ''' </summary>
    ReadOnly Property CurrentLoadedPlugIn() As IPlugIn
        Get
            Try
                If Not IsNothing(LoadedPlugIns) AndAlso LoadedPlugIns.Count > 0 Then
                    Return DirectCast(LoadedPlugIns(Me.cboLoadedPlugIns.SelectedIndex), IPlugIn)
                End If
                Return Nothing
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Closes every loaded plug-in, but leaves them in LoadedPlugIns, in the combo box and in the
    ''' history lists.
    ''' </summary>
    Private Sub OnHideCalvetroTaskPane()
        Try
            If Not _CtpCalvetroTaskPane Is Nothing Then
                For i As Integer = 0 To Me.LoadedPlugIns.Count - 1
                    Me.LoadedPlugIns(i).Close()
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub _CtpCalvetroTaskPane_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _CtpCalvetroTaskPane.VisibleChanged
        If Not _CtpCalvetroTaskPane.Visible Then
            OnHideCalvetroTaskPane()
        End If
    End Sub

    ''' <summary>
    ''' Widens the pane to fit the control (it is never narrowed here) and resizes the visible,
    ''' started, selected plug-in. The container height is left unchanged when the control is 60
    ''' pixels high or less.
    ''' </summary>
    Private Sub CalvetroTaskPaneManager_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        Try
            If Me.GetScrollState(8) Then
                Exit Try
            End If
            If Not _CtpCalvetroTaskPane Is Nothing AndAlso _CtpCalvetroTaskPane.Visible = True Then

                If _CtpCalvetroTaskPane.Width < Me.Width Then
                    _CtpCalvetroTaskPane.Width = Me.Width
                End If

                If Me.cboLoadedPlugIns.SelectedIndex < 0 Then
                    Exit Try
                End If
                For Each PlugInBase As IPlugIn In LoadedPlugIns
                    If Me.cboLoadedPlugIns.SelectedIndex = Me.LoadedPlugIns.IndexOf(PlugInBase) Then
                        If Not PlugInBase Is Nothing Then
                            If PlugInBase.Started Then
                                Dim plugInCO As IPlugInContainer = PlugInBase
                                If Me.Controls.IndexOf(PlugInBase) > 0 Then 'could be zero.
                                    If Me.Controls(Me.Controls.IndexOf(PlugInBase)).Visible Then
                                        plugInCO.ContainerWidth = Me.Width
                                        If Me.Height > 60 Then
                                            plugInCO.ContainerHeight = Me.Height - 60
                                        End If
                                        Me.Controls(Me.Controls.IndexOf(PlugInBase)).Width = Me.Width
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes registration, then shows the CustomizeHome dialog. When the home page was updated,
    ''' Home is shown again with _RebuildPlugIn set so a started home plug-in is rebuilt.
    ''' </summary>
    Private Sub TSBtnHomeCustomize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnHomeCustomize.Click

        If AllowNavigation() = False Then
            Exit Sub
        End If
        'Update plugins list
        Me.ETPStatusStripProgressBar.Visible = True
        Dim plugIns As New PlugInsRegistration(_OfficeWrapper, Me, Me.ETPStatusStripProgressBar)
        plugIns.AutomaticalyRegisterPlugIns(True)
        If plugIns.AvailablePlugInsUpdated Then
            'Udate Lists
            AvailablePlugIns = New PlugInManager(_OfficeWrapper)
        End If
        Me.ETPStatusStripProgressBar.Visible = False

        'Show CustomizeHome Form
        Dim homeForm = New CustomizeHome(Me, _OfficeWrapper)
        homeForm.ShowDialog()
        If homeForm.HomeUpdated Then
            _RebuildPlugIn = True
            If cboLoadedPlugIns.Items.Count = 0 Then
                _UsedButtonNavigate = False
            Else
                _UsedButtonNavigate = True
                ' Home already selected means no change event will fire, so it is shown directly;
                ' otherwise the selection change runs the handler, which shows it with the rebuild
                ' flag still set.
                If Me.cboLoadedPlugIns.SelectedIndex = Me.cboLoadedPlugIns.Items.IndexOf(BrimeDor.Office.PlugInModel.PlugInInfoLocation.HomePlugIn) Then
                    ShowSelectedPlugIn()
                Else 'SelectedIndexChanged is Fired
                    Me.cboLoadedPlugIns.SelectedIndex = Me.cboLoadedPlugIns.Items.IndexOf(BrimeDor.Office.PlugInModel.PlugInInfoLocation.HomePlugIn)

                End If
                Clear_ForwardListAndRelatedPlugIns()
                CheckButtons()
            End If
            ' Adds a new Home entry only when _UsedButtonNavigate is False here: either nothing
            ' was loaded, or the selection change above ran the handler, which resets the flag.
            NavigateToPlugIn(HomePlugIn)
            DebugPrintBackAnd_ForwardList("toolStripButtonHome_Click")
            _RebuildPlugIn = False
        End If
    End Sub



    ''' <summary>The pane's logo opens the office settings: web-site history and the panes shown.</summary>
    Private Sub ETPStatusStripLblCalvetroPowered_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ETPStatusStripLblCalvetroPowered.Click
        ' The Using block disposes the settings dialog once it closes.
        Using settings As New CalvetroOfficeSettings(_OfficeWrapper)
            settings.ShowDialog()
        End Using
    End Sub

    Private Sub CalvetroTaskPaneManager_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        'Here only CurrentLoadedPlugIn is hidden, but started
        If Me.CurrentLoadedPlugIn IsNot Nothing Then
            ' Uses PlugInSize, so the size follows strip visibility; Layout then sets the
            ' container width and height separately.
            CType(CurrentLoadedPlugIn, PlugInModel.PlugInBase).Size = PlugInSize
        End If


    End Sub
End Class
