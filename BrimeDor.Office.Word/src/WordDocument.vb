' Wraps one Word document for the add-in. It listens for the document's Close event, builds a task
' pane manager on first request, and on close shuts that pane, raises its own Close event, then
' drops its references.
Imports System.Runtime.InteropServices
Imports BrimeDor.Office.PlugInModel
Imports BrimeDor.Office.Client.Data
Imports BrimeDor.Office.Client
Friend Class WordDocument
    ''' <summary>
    ''' Holds the Word Document itself; it is set to Nothing once the document closes.
    ''' </summary>
    Private _Window As Microsoft.Office.Interop.Word.Document
    Private _CalvetroTaskPaneManager As CalvetroTaskPaneManager
    Private _HWnd As IntPtr
    Private _ShowTaskPane As Boolean
    Private _Ribbon As CalvetroRibbon
    Private _MergeTextFile As String

    Public Event Close As CloseWin

    Public Sub New(ByVal document As Microsoft.Office.Interop.Word.Document)
        _Window = document
        ' The cast to DocumentEvents2_Event is needed because Document also has a Close method,
        ' and the event is reached through this interface.
        AddHandler CType(document, Microsoft.Office.Interop.Word.DocumentEvents2_Event).Close, AddressOf WordWindow_Close

        _CalvetroTaskPaneManager = Nothing
        _ShowTaskPane = False
    End Sub

    Public Property CalvetroTaskPaneManager As CalvetroTaskPaneManager
        Get
            ' The manager is created lazily on first read, using the default web site and the
            ' add-in's shared task panes and ribbon.
            If _CalvetroTaskPaneManager Is Nothing Then
                _CalvetroTaskPaneManager = New CalvetroTaskPaneManager( _
                    OfficeCore.Setting.DefaultWebSite(False), Globals.CalvetroAddIn.WordWrapper, _
                        Globals.CalvetroAddIn.CustomTaskPanes, Globals.Ribbons.CalvetroRibbon, _
                                0, False)

            End If
            Return _CalvetroTaskPaneManager
        End Get
        Set(value As CalvetroTaskPaneManager)
            _CalvetroTaskPaneManager = value
        End Set
    End Property


    ''' <summary>
    ''' The pane, where one was made, closes before Close is raised, and the references are cleared
    ''' afterwards. This lets handlers still read Window during the event.
    ''' </summary>
    Private Sub WordWindow_Close()
        ' The field is checked rather than the property so that closing never creates a manager
        ' just to close it.
        If _CalvetroTaskPaneManager IsNot Nothing Then _CalvetroTaskPaneManager.CloseCalvetroTaskPane()

		RaiseEvent Close(Me, EventArgs.Empty)

        ' After this, reading the CalvetroTaskPaneManager property would build a fresh manager.
        _CalvetroTaskPaneManager = Nothing
        _Window = Nothing
        _Ribbon = Nothing
    End Sub

    Friend ReadOnly Property Window() As Microsoft.Office.Interop.Word.Document
        Get
            Return _Window
        End Get
    End Property

    Friend ReadOnly Property WindowHandle() As IntPtr
        Get
            Return _HWnd
        End Get
    End Property

    Friend Property TaskPaneVisible() As Boolean
        Get
            Return _ShowTaskPane
        End Get
        Set(ByVal value As Boolean)
            _ShowTaskPane = value
        End Set
    End Property

End Class
