' Navigates an embedded browser to a page and blocks the caller until the page has loaded, then
' reads the result the page left in its ReturnValues form into IsCanceled, IsCleared, IsClosed and
' Value. Each Browse overload creates two Win32 events, starts navigation and waits on them
' through WaitWithEvents. WaitWithEvents keeps pumping window messages, so the browser's Navigated
' and DocumentCompleted handlers can run on the same thread and signal the events. The handlers
' act only while the matching handle field is nonzero, so navigations outside a Browse call are
' ignored. The second overload first builds a query string from a browser type and extra
' parameters.
Option Explicit On 

Imports System.Runtime.InteropServices
Imports BrimeDor.Office.Client


Public Class BrowseControl

    ' ************************************************************************************************************************
    ' Type Declarations
    ' ------------------------------------------------------------------------------------------------------------------------

    ' **************************************************************************************************************************
    ' Types and constants used to initialize and review the view while it renders.
    ' --------------------------------------------------------------------------------------------------------------------------
    Private Const INFINITE          As UInteger = &HFFFFFFFFUI
    ''' <summary>
    ''' &amp;H102 is 258, the Win32 WAIT_TIMEOUT code that MsgWaitForMultipleObjects returns when
    ''' its wait period ends; WaitWithEvents passes it back to Browse to mean the page did not start
    ''' loading in time.
    ''' </summary>
    Private Const STATUS_TIMEOUT    As Integer = &H102&
    ''' <summary>
    ''' Wake-mask bits for MsgWaitForMultipleObjects; the wait returns early when a queued message
    ''' of a selected kind arrives.
    ''' </summary>
    Private Const QS_HOTKEY         As Integer = &H80
    Private Const QS_PAINT          As Integer = &H20
    Private Const QS_POSTMESSAGE    As Integer = &H8
    Private Const QS_SENDMESSAGE    As Integer = &H40
    Private Const QS_TIMER          As Integer = &H10
    Private Const QS_KEY            As Integer = &H1
    Private Const QS_MOUSEBUTTON    As Integer = &H4
    Private Const QS_MOUSEMOVE      As Integer = &H2
    Private Const QS_MOUSE          As Integer = (QS_MOUSEMOVE Or QS_MOUSEBUTTON)
    Private Const QS_INPUT          As Integer = QS_MOUSE Or QS_KEY
    ''' <summary>
    ''' Combines the bits above, except QS_SENDMESSAGE, into &amp;HBF: 1 Or 2 Or 4 (input) Or 8 Or
    ''' &amp;H10 Or &amp;H20 Or &amp;H80. Posted, timer, paint, hot-key and input messages therefore
    ''' all wake WaitWithEvents.
    ''' </summary>
    Private Const QS_ALLEVENTS      As Integer = QS_INPUT Or QS_POSTMESSAGE Or QS_TIMER Or QS_PAINT Or QS_HOTKEY
    ''' <summary>
    ''' Milliseconds Browse waits for navigation to start (15 seconds) before giving up; the wait
    ''' for the finished page has no limit.
    ''' </summary>
    Private Const BROWSE_TIMEOUT    As Integer = 15000
    ''' <summary>
    ''' Event handle that Navigated signals; it is nonzero only from its creation in Browse until
    ''' the load wait ends, and Navigated does nothing while it is 0.
    ''' </summary>
    Private m_hLoaded               As Long
    ''' <summary>
    ''' Event handle that DocumentCompleted signals after filling the result fields. It stays
    ''' nonzero across both waits, so a completion that arrives during the load wait stays recorded
    ''' in the auto-reset event and ends the second wait at once.
    ''' </summary>
    Private m_hComplete             As Long
    ''' <summary>
    ''' When set after the load wait, Browse raises an error built from m_lErrorStatus and
    ''' m_sErrorURL instead of waiting for completion.
    ''' </summary>
    Private m_bNavError             As Boolean
    Private m_sErrorURL             As String
    Private m_lErrorStatus          As Long

    ' Used for proxy for javascript call
    Private browserProxy As BrimeDor.Office.Controls.BrowserRemotingProxy = Nothing

    ' Used to return value to Window
    ' **************************************************************************************************************************
    Private _isCanceled As Boolean
    Private _isCleared As Boolean
    Private _isClosed As Boolean
    ''' <summary>
    ''' Result read from the page; fields that a given call does not assign keep whatever an earlier
    ''' call or DocumentCompleted left in them.
    ''' </summary>
    Private _value As BrowserControlReturnedValue

    ' ************************************************************************************************************************
    ' Function Call declarations
    ' ------------------------------------------------------------------------------------------------------------------------


    ' Win32 functions used to wait for the browser events.
    ' **************************************************************************************************************************
    Private Declare Function CreateEvent Lib "kernel32" Alias "CreateEventA" (ByVal lpEventAttributes As Integer, ByVal bManualReset As Integer, ByVal bInitialState As Integer, ByVal lpName As Integer) As Integer
    ''' <summary>
    ''' pHandles is passed by reference, so the address of a single handle serves as a one-element
    ''' handle array. With nCount 1 the call returns 0 when the handle is signalled, 1 when a
    ''' message matching dwWakeMask is queued, WAIT_TIMEOUT when the period ends, or -1 on failure.
    ''' </summary>
    Private Declare Function MsgWaitForMultipleObjects Lib "user32" Alias "MsgWaitForMultipleObjects" (ByVal nCount As Integer, ByRef pHandles As IntPtr, ByVal fWaitAll As Boolean, ByVal dwMilliseconds As UInteger, ByVal dwWakeMask As Integer) As Integer
    Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Private Declare Function SetEvent Lib "kernel32" (ByVal hEvent As Integer) As Integer
    Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Private Declare Function SHGetFolderPath Lib "shell32" Alias "SHGetFolderPathW" (ByVal hwndOwner As Integer, ByVal nFolder As Integer, ByVal hToken As Integer, ByVal dwFlags As Integer, ByVal lpPath As String) As Integer


    ' ************************************************************************************************************************
    ' Implementation
    ' ------------------------------------------------------------------------------------------------------------------------

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public ReadOnly Property IsCanceled() As Boolean
        Get
            Return _isCanceled
        End Get
    End Property

    Public ReadOnly Property IsCleared() As Boolean
        Get
            Return _isCleared
        End Get
    End Property

    Public ReadOnly Property IsClosed() As Boolean
        Get
            Return _isClosed
        End Get
    End Property

    Public ReadOnly Property Value() As BrowserControlReturnedValue
        Get
            Return _value
        End Get
    End Property

    Private _NoClear As Boolean = False
    Public Property NoClear() As Boolean
        Get
            Return _NoClear
        End Get
        Set(ByVal value As Boolean)
            _NoClear = value
        End Set
    End Property

    Public Sub Browse(ByVal url As String, ByVal ParamArray parameters As String())
        Dim hTimeout As Integer

        ' Initial set up.
        ' ********************************************************************************************************************
        Cursor.Current = Cursors.WaitCursor

        ' Set up events
        ' --------------------------------------------------------------------------------------------------------------------

        ' Create the loaded event
        ' --------------------------------------------------------------------------------------------------------------------
        m_hLoaded = 0
        ' The arguments 0, 0, 0, 0 make an unnamed, auto-reset event that starts unsignalled, so
        ' one SetEvent releases exactly one wait and then resets; a return of 0 means creation
        ' failed.
        m_hLoaded = CreateEvent(0, 0, 0, 0)
        If m_hLoaded = 0 Then
            Err.Raise(vbObjectError, "BrowserControl::Browse", "CreateEvent Failed for m_hLoaded")
        End If

        ' Create the complete event
        ' --------------------------------------------------------------------------------------------------------------------
        m_hComplete = 0
        m_hComplete = CreateEvent(0, 0, 0, 0)
        If m_hComplete = 0 Then
            Err.Raise(vbObjectError, "BrowserControl::Browse", "CreateEvent Failed for m_hComplete")
        End If
        ' Cleared before navigating so an earlier failure does not abort this call.
        m_bNavError = False
        ' New Uri throws if the string is not an absolute URI.
        Me.browser.Navigate(New Uri(url))

        ' Wait for event
        ' --------------------------------------------------------------------------------------------------------------------
        hTimeout = WaitWithEvents(m_hLoaded, BROWSE_TIMEOUT)
        ' On timeout both handles are closed and zeroed before raising, so late Navigated or
        ' DocumentCompleted events are ignored and neither handle is left open.
        If hTimeout = STATUS_TIMEOUT Then
            CloseHandle(m_hLoaded)
            m_hLoaded = 0
            CloseHandle(m_hComplete)
            m_hComplete = 0
            Err.Raise(vbObjectError, "BrowserControl::Browse", "Calvetro Synergy Enterprise did not respond.")
        End If

        ' Don't need it anymore
        ' --------------------------------------------------------------------------------------------------------------------
        CloseHandle(m_hLoaded)
        ' Zeroing the field makes Navigated ignore any later navigation.
        m_hLoaded = 0

        ' Nav error?
        ' --------------------------------------------------------------------------------------------------------------------
        If m_bNavError Then
            CloseHandle(m_hComplete)
            m_hComplete = 0
            ' The complete handle is released before raising because the caller never reaches the
            ' second wait.
            Err.Raise(vbObjectError, "", "Error " & m_lErrorStatus & ": " & m_sErrorURL)
        End If

        ' Wait for event
        ' --------------------------------------------------------------------------------------------------------------------
        hTimeout = WaitWithEvents(m_hComplete, INFINITE)

        ' Don't need it anymore
        ' --------------------------------------------------------------------------------------------------------------------
        CloseHandle(m_hComplete)
        ' The unlimited wait above can end only when DocumentCompleted signals or the wait fails,
        ' so its result needs no timeout check. Zeroing the field here makes later
        ' DocumentCompleted events skip their DOM reads.
        m_hComplete = 0

        ' Lets any messages still queued after the completion signal run before the DOM is read.
        Application.DoEvents()

        '**************************************************************************************************************************
        ' Inspect the DOM for data
        '----------------------------------------------------------------------------------------------------------------------
        Dim document As HtmlDocument = Me.browser.Document
        ' Without a document, the result flags and Value keep their previous state.
        If IsNothing(document) Then
            ' Handle error, could not get the document
            Exit Sub
        End If

        ' The ReturnValues form and its Canceled element must exist or these chained calls fail.
        ' An empty Canceled value means canceled; the value "True" means cleared, and also closed
        ' below.
        _isCanceled = String.IsNullOrEmpty(document.Forms("ReturnValues").All("Canceled").GetAttribute("Value"))
        _isCleared = document.Forms("ReturnValues").All("Canceled").GetAttribute("Value") = "True"

        ' ReviewResult indicates cancel/close
        ' --------------------------------------------------------------------------------------------------------------------
        _isClosed = document.Forms("ReturnValues").All("Canceled").GetAttribute("Value") = "True"
        ' Trace by Canceled value. An empty value sets canceled only, so ID, Description and Code
        ' are blanked. "True" sets cleared and closed, so this block is skipped and Value keeps
        ' what DocumentCompleted blanked. Any other value, such as "False", leaves all three flags
        ' false and the fields are read. Because _isClosed and _isCleared use the same test, the
        ' canceled-or-cleared branch below is reached only through an empty Canceled value.
        If Not _isClosed Then    ' Ignore the values of the other elements
            '**************************************************************************************************************************
            ' Get values
            ' --------------------------------------------------------------------------------------------------------------------
            If _isCanceled Or _isCleared Then
                ' Values is left untouched here, so it may still hold an earlier call's list.
                _value.ID = String.Empty
                _value.Description = String.Empty
                _value.Code = String.Empty
            Else
                Dim returnValues As HtmlElement = document.Forms("ReturnValues")
                ' A SelectedCorpTagID element switches to a fixed layout. ID becomes the literal
                ' "SelectedCorpTag", and Values holds, in order, the SelectedCorpTagID,
                ' SelectedCorpTag and Count values. Description and Code are not changed in this
                ' branch.
                If returnValues.All("SelectedCorpTagID") IsNot Nothing Then
                    ' We have been using the calvetro navigator control to select an id from an hierarchical table using this control.
                    ' Which is odd.
                    _value.ID = "SelectedCorpTag"
                    _value.Values = New ArrayList
                    _value.Values.Add(returnValues.All("SelectedCorpTagID").GetAttribute("Value"))
                    _value.Values.Add(returnValues.All("SelectedCorpTag").GetAttribute("Value"))
                    _value.Values.Add(returnValues.All("Count").GetAttribute("Value"))
                Else
                    ' Otherwise the ID and Description elements must be present. Code is updated
                    ' only when a Misc element exists; if not, it keeps its earlier value.
                    _value.ID = returnValues.All("ID").GetAttribute("Value")
                    _value.Description = returnValues.All("Description").GetAttribute("Value")
                    If Not IsNothing(returnValues.All("Misc")) Then
                        _value.Code = returnValues.All("Misc").GetAttribute("Value")
                    End If
                    ' special check: read the ExtraColumnsCount element, to learn if any values were returned
                    If Not IsNothing(returnValues.All("ExtraColumnsCount")) Then
                        ' loop on the ExtraColumn elements to pick up the additional values
                        Dim count As Integer = Integer.Parse(returnValues.All("ExtraColumnsCount").GetAttribute("Value"))
                        Dim s As Object = Nothing
                        Dim values As New ArrayList
                        ' The bound is inclusive, so an ExtraColumnsCount of 2 checks
                        ' ExtraColumn0, ExtraColumn1 and ExtraColumn2. Missing elements are
                        ' skipped, so with only ExtraColumn0 and ExtraColumn2 present, Values
                        ' holds two items and later positions shift down. Integer.Parse above
                        ' throws if the count is not an integer.
                        For i As Integer = 0 To count
                            Dim e As HtmlElement = returnValues.All("ExtraColumn" & i)
                            If e IsNot Nothing Then
                                s = e.GetAttribute("Value")
                                values.Add(s)
                            End If
                        Next i
                        ' Values is replaced only when ExtraColumnsCount exists; otherwise it
                        ' keeps its earlier list.
                        _value.Values = values
                    End If
                End If
                returnValues = Nothing
            End If
        End If
        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Follows the same load-and-read sequence as the first overload, but the page address is built
    ''' from url, a DType code and the extra parameters, and NoClear adds a flag.
    ''' </summary>
    Public Sub Browse(ByVal url As String,
                        ByVal standardBrowser As StandardBrowser,
                        ByVal ParamArray parameters As String())


        Dim hTimeout As Integer

        ' Initial set up.
        ' ********************************************************************************************************************
        Cursor.Current = Cursors.WaitCursor

        ' We append the parameters to the URL as extra parameters. This is done like this:
        ' -> ?methodparameter&extra1=IsCreditNote&extra2=Amount%20%3E%200';

        Dim urlAndParams As String
        ' url must carry no query string of its own, since ?DType= is appended directly. The enum
        ' is sent as its integer value, so a member with value 5 gives "?DType=5".
        urlAndParams = url & "?DType=" & CInt(standardBrowser).ToString()

        ' count numbers only the non-empty parameters, so skipped ones leave no gap in the Extra
        ' names.
        Dim count As Integer = 1

        If Not parameters Is Nothing Then
            For Each param As String In parameters
                ' Only '%' is rewritten, to %25; other characters pass as given. A Nothing
                ' parameter fails this test and is then skipped below.
                If InStr(1, param, "%") > 0 Then
                    param = Replace(param, "%", "%25")
                End If

                If Not String.IsNullOrEmpty(param) Then
                    ' Parameters "A", "" and "50%" with DType 5 give
                    ' url?DType=5&Extra=A&Extra2=50%25. The first kept parameter is named Extra
                    ' and later ones Extra2, Extra3 and so on.
                    If (count > 1) Then
                        urlAndParams = urlAndParams & "&Extra" & count.ToString() & "=" & param
                    Else
                        urlAndParams = urlAndParams & "&Extra=" & param
                    End If


                    count = count + 1
                End If
            Next
        End If

        If Me.NoClear Then
            ' Added after all the extras, so it is always the last query parameter.
            urlAndParams = urlAndParams & "&NoClear=1"
        End If

        ' Set up events
        ' --------------------------------------------------------------------------------------------------------------------

        ' Create the loaded event
        ' --------------------------------------------------------------------------------------------------------------------
        m_hLoaded = 0
        m_hLoaded = CreateEvent(0, 0, 0, 0)
        If m_hLoaded = 0 Then
            Err.Raise(vbObjectError, "BrowserControl::Browse", "CreateEvent Failed for m_hLoaded")
        End If

        ' Create the complete event
        ' --------------------------------------------------------------------------------------------------------------------
        m_hComplete = 0
        m_hComplete = CreateEvent(0, 0, 0, 0)
        If m_hComplete = 0 Then
            Err.Raise(vbObjectError, "BrowserControl::Browse", "CreateEvent Failed for m_hComplete")
        End If
        m_bNavError = False
        ' From here the steps match the first overload: wait up to BROWSE_TIMEOUT for Navigated,
        ' check for a navigation error, wait without limit for DocumentCompleted, then read
        ' ReturnValues.
        Me.browser.Navigate(New Uri(urlAndParams))

        ' Wait for event
        ' --------------------------------------------------------------------------------------------------------------------
        hTimeout = WaitWithEvents(m_hLoaded, BROWSE_TIMEOUT)
        If hTimeout = STATUS_TIMEOUT Then
            CloseHandle(m_hLoaded)
            m_hLoaded = 0
            CloseHandle(m_hComplete)
            m_hComplete = 0
            Err.Raise(vbObjectError, "BrowserControl::Browse", "Calvetro Synergy Enterprise did not respond.")
        End If

        ' Don't need it anymore
        ' --------------------------------------------------------------------------------------------------------------------
        CloseHandle(m_hLoaded)
        m_hLoaded = 0

        ' Nav error?
        ' --------------------------------------------------------------------------------------------------------------------
        If m_bNavError Then
            CloseHandle(m_hComplete)
            m_hComplete = 0
            Err.Raise(vbObjectError, "", "Error " & m_lErrorStatus & ": " & m_sErrorURL)
        End If

        ' Wait for event
        ' --------------------------------------------------------------------------------------------------------------------
        hTimeout = WaitWithEvents(m_hComplete, INFINITE)

        ' Don't need it anymore
        ' --------------------------------------------------------------------------------------------------------------------
        CloseHandle(m_hComplete)
        m_hComplete = 0

        Application.DoEvents()

        '**************************************************************************************************************************
        ' Inspect the DOM for data
        '----------------------------------------------------------------------------------------------------------------------
        Dim document As HtmlDocument = Me.browser.Document
        If IsNothing(document) Then
            ' Handle error, could not get the document
            Exit Sub
        End If

        ' The same Canceled-value rules as the first overload set the three flags and decide which
        ' fields are read.
        _isCanceled = String.IsNullOrEmpty(document.Forms("ReturnValues").All("Canceled").GetAttribute("Value"))
        _isCleared = document.Forms("ReturnValues").All("Canceled").GetAttribute("Value") = "True"

        ' ReviewResult indicates cancel/close
        ' --------------------------------------------------------------------------------------------------------------------
        _isClosed = document.Forms("ReturnValues").All("Canceled").GetAttribute("Value") = "True"
        If Not _isClosed Then    ' Ignore the values of the other elements
            '**************************************************************************************************************************
            ' Get values
            ' --------------------------------------------------------------------------------------------------------------------
            If _isCanceled Or _isCleared Then
                _value.ID = String.Empty
                _value.Description = String.Empty
                _value.Code = String.Empty
            Else
                Dim returnValues As HtmlElement = document.Forms("ReturnValues")
                If returnValues.All("SelectedCorpTagID") IsNot Nothing Then
                    ' We have been using the calvetro navigator control to select an id from an hierarchical table using this control.
                    ' Which is odd.
                    _value.ID = "SelectedCorpTag"
                    _value.Values = New ArrayList
                    _value.Values.Add(returnValues.All("SelectedCorpTagID").GetAttribute("Value"))
                    _value.Values.Add(returnValues.All("SelectedCorpTag").GetAttribute("Value"))
                    _value.Values.Add(returnValues.All("Count").GetAttribute("Value"))
                Else
                    _value.ID = returnValues.All("ID").GetAttribute("Value")
                    _value.Description = returnValues.All("Description").GetAttribute("Value")
                    If Not IsNothing(returnValues.All("Misc")) Then
                        _value.Code = returnValues.All("Misc").GetAttribute("Value")
                    End If
                    ' special check: read the ExtraColumnsCount element, to learn if any values were returned
                    If Not IsNothing(returnValues.All("ExtraColumnsCount")) Then
                        ' loop on the ExtraColumn elements to pick up the additional values
                        Dim columnCount As Integer = Integer.Parse(returnValues.All("ExtraColumnsCount").GetAttribute("Value"))
                        Dim s As Object = Nothing
                        Dim values As New ArrayList
                        ' Same inclusive 0-to-count loop as the first overload; the count is named
                        ' columnCount here because count already numbers the URL parameters.
                        For i As Integer = 0 To columnCount
                            Dim e As HtmlElement = returnValues.All("ExtraColumn" & i)
                            If e IsNot Nothing Then
                                s = e.GetAttribute("Value")
                                values.Add(s)
                            End If
                        Next i
                        _value.Values = values
                    End If
                End If
                returnValues = Nothing
            End If
        End If
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs only when an application context exists. It first shows a blank page, whose Navigated
    ''' and DocumentCompleted events are ignored because both handle fields are 0. It then wraps the
    ''' browser in a BrowserRemotingProxy kept in browserProxy.
    ''' </summary>
    Private Sub BrowseFieldControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not IsNothing(BrimeDor.Office.Client.ApplicationContext.Current) Then
            Me.browser.Navigate("about:blank")
            Me.browserProxy = New BrimeDor.Office.Controls.BrowserRemotingProxy(Me.browser)
        End If
    End Sub

    ''' <summary>
    ''' Waits on one event handle while servicing the message queue, and returns STATUS_TIMEOUT if
    ''' the period ends or 0 when the handle is signalled. The timeout restarts on each pass, so
    ''' with BROWSE_TIMEOUT of 15000 a steady stream of messages can stretch the total wait past 15
    ''' seconds. Only 15 seconds with neither a wake message nor a signal ends it by timeout.
    ''' </summary>
    Private Function WaitWithEvents(ByVal handle As Integer, ByVal timeout As UInteger) As Integer

        Dim WaitStatus As Integer

        Do

            WaitStatus = MsgWaitForMultipleObjects(1, handle, False, timeout, QS_ALLEVENTS)
            Select Case WaitStatus
                ' -1 is WAIT_FAILED read as a signed Integer.
                Case -1
                    Err.Raise(vbObjectError, "WaitWithEvents", "MsgWaitForMultipleObjects Failed")
                Case STATUS_TIMEOUT
                    WaitWithEvents = STATUS_TIMEOUT
                    Exit Do
                ' 1 means a message matching QS_ALLEVENTS is queued. DoEvents dispatches it, which
                ' is how the browser's handlers get to run and set the event, and then the loop
                ' waits again.
                Case 1
                    Application.DoEvents()
                ' Covers 0, the handle being signalled, and any other code not handled above; all
                ' are reported as 0.
                Case Else
                    WaitWithEvents = 0
                    Exit Do
            End Select

        Loop

    End Function

    ''' <summary>
    ''' Fires for every finished document but acts only while a Browse call holds m_hComplete. It
    ''' fills ID, Description and Code from ReturnValues before signalling, so a closed result seen
    ''' by Browse keeps the blank values set here.
    ''' </summary>
    Private Sub DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles browser.DocumentCompleted
        ' Done only if we're expecting this event
        ' ********************************************************************************************************************
        If m_hComplete = 0 Then
            Exit Sub
        End If

        '**************************************************************************************************************************
        ' Inspect the DOM for data
        '----------------------------------------------------------------------------------------------------------------------
        Dim document As HtmlDocument = Me.browser.Document
        If IsNothing(document) Then
            ' Handle error, could not get the document
            Exit Sub
        End If

        ' Same flag rules as Browse; IsClosed is not set here.
        _isCanceled = String.IsNullOrEmpty(document.Forms("ReturnValues").All("Canceled").GetAttribute("Value"))
        _isCleared = document.Forms("ReturnValues").All("Canceled").GetAttribute("Value") = "True"

        ' Indicate canceled/cleared otherwise get values
        ' --------------------------------------------------------------------------------------------------------------------
        If _isCanceled Or _isCleared Then
            Me._value.ID = ""
            Me._value.Description = ""
            Me._value.Code = ""
        Else
            ' The ID and Description elements must exist here, or this throws before the event is
            ' signalled; Code changes only when a Misc element exists.
            Me._value.ID = document.Forms("ReturnValues").All("ID").GetAttribute("Value")
            Me._value.Description = document.Forms("ReturnValues").All("Description").GetAttribute("Value")
            If Not IsNothing(document.Forms("ReturnValues").All("Misc")) Then
                Me._value.Code = document.Forms("ReturnValues").All("Misc").GetAttribute("Value")
            End If
        End If

        ' Signal the end of the process
        ' --------------------------------------------------------------------------------------------------------------------
        SetEvent(m_hComplete)

    End Sub

    ''' <summary>
    ''' Signals m_hLoaded only while a Browse load wait is pending. The event is auto-reset, so
    ''' repeated signals before the wait collapse into one.
    ''' </summary>
    Private Sub Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles browser.Navigated
        ' Only do this if we're expecting it.
        ' ********************************************************************************************************************
        If m_hLoaded = 0 Then
            Exit Sub
        End If

        ' Signal that we've started to wait
        ' --------------------------------------------------------------------------------------------------------------------
        SetEvent(m_hLoaded)

    End Sub

End Class
