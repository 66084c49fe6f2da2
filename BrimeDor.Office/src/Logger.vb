#Const TRACE = True
Imports System.IO
Public Class Logger
    Implements IDisposable
    Public Const DEFAULT_FILENAME As String = "BrimeDor.Office.Trace"
    Private _debugLevel As TraceSwitch
    Private _file As FileStream
    Private _isTraceOn As Boolean = False
    Private disposedValue As Boolean = False
    Public ReadOnly Property IsTraceOn() As Boolean
        Get
            Return _isTraceOn
        End Get
    End Property
    Public Shared ReadOnly Property DefaultFilename() As String
        Get
            ' The timestamp uses dashes and an underscore instead of colons so that it is valid in
            ' a file name, and it changes every second.
            Return DEFAULT_FILENAME + "_" & DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss") & ".log"
        End Get
    End Property
    ' Summary:
    '     Enable or disable AutoFlush.
    Public Property AutoFlush() As Boolean
        Get
            ' This reads and writes the shared Trace.AutoFlush, so the setting applies to every
            ' listener in the process.
            Return Trace.AutoFlush
        End Get
        Set(ByVal value As Boolean)
            Trace.AutoFlush = value
        End Set
    End Property
    Public Sub New(ByVal LogFilePath As String, ByVal AutoFlush As Boolean)
        If OfficeCore.Setting.Debug Then
            _isTraceOn = True
        Else
            _isTraceOn = False
            OfficeCore.Setting.Debug = False
        End If
        If _isTraceOn = True Then
            ' Level 4 is TraceLevel.Verbose, so both the Verbose comparison in the write methods
            ' and TraceError pass.
            _debugLevel = New TraceSwitch("DefaultSwitch", "The Output level of tracing", "4")
            ' FileMode.Create truncates any existing file at this path; the stream stays open
            ' until Dispose.
            _file = New FileStream(LogFilePath, FileMode.Create)
            Dim traceListener As New TextWriterTraceListener(_file)
            Trace.Listeners.Add(traceListener)
            Trace.AutoFlush = AutoFlush
            Trace.IndentSize = 3
        Else
            ' Level 0 is TraceLevel.Off, so the Verbose comparisons and TraceError are all false
            ' and nothing is written.
            _debugLevel = New TraceSwitch("DefaultSwitch", "The Output level of tracing", "0")
        End If
    End Sub
    Public Sub Write(ByVal Message As String)
        Try
            ' Write without line breaks
            Trace.WriteIf(CType(_debugLevel.Level, Integer) >= CType(TraceLevel.Verbose, Integer), GetTimeStamp() & Message)
        Catch ex As Exception
            ' Failures are logged only at Error level or above and are never rethrown to the
            ' caller.
            Trace.WriteLineIf(_debugLevel.TraceError, "Error writing log: " & ex.Message)
        End Try
    End Sub
    Public Sub Write(ByVal Format As String, ByVal ParamArray arg() As Object)
        ' A format string whose placeholders exceed the supplied arguments throws FormatException,
        ' which is caught here and logged instead of reaching the caller.
        Try
            ' Write formatted without line breaks
            Me.Write(String.Format(Format, arg))
        Catch ex As Exception
            Trace.WriteLineIf(_debugLevel.TraceError, "Error writing log: " & ex.Message)
        End Try
    End Sub
    Public Sub WriteLine(ByVal Message As String)
        Try
            ' Write with line break
            Trace.WriteLineIf(CType(_debugLevel.Level, Integer) >= CType( _
               TraceLevel.Verbose, Integer), GetTimeStamp() & Message)
        Catch ex As Exception
            Trace.WriteLineIf(_debugLevel.TraceError, "Error writing log: " & _
               ex.Message)
        End Try
    End Sub

    Public Sub WriteLine(ByVal Format As String, ByVal ParamArray arg() As Object)
        Try
            ' Write formatted with line break
            Me.WriteLine(String.Format(Format, arg))
        Catch ex As Exception
            Trace.WriteLineIf(_debugLevel.TraceError, "Error writing log: " & _
               ex.Message)
        End Try
    End Sub

    Public Sub WriteException(ByVal ex As Exception)
        ' Uses TraceError rather than the Verbose test, so exceptions are written whenever the
        ' switch is at Error level or higher.
        Try
            ' Write exception information
            Trace.WriteLineIf(_debugLevel.TraceError, GetTimeStamp() & _
               "Exception: " & ex.Message)

            Trace.WriteLineIf(_debugLevel.TraceError, GetTimeStamp() & _
               "Stack Trace: " & ex.StackTrace)
        Catch e As Exception
            Trace.WriteLineIf(_debugLevel.TraceError, "Error writing exception " & _
               "log: " & e.Message)
        End Try
    End Sub


    Public Sub WriteSeparator()
        ' Write a separator into log with default settings
        WriteSeparator("="c, 20)
    End Sub

    ''' <summary>
    ''' Separator lines carry no timestamp, and a negative Length makes the String constructor
    ''' throw.
    ''' </summary>
    Public Sub WriteSeparator(ByVal Chr As Char, ByVal Length As Integer)
        ' Write a separator into log
        Trace.WriteLineIf(CType(_debugLevel.Level, Integer) >= CType( _
           TraceLevel.Verbose, Integer), New String(Chr, Length))
    End Sub

    Public Function GetTimeStamp() As String
        ' Return the current timestamp
        Return DateTime.Now.ToString("yyyy/MM/dd, HH:mm:ss.fff") & ": "
    End Function

#Region "IDisposable Support"
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                _debugLevel = Nothing
                ' Trace.Close flushes and closes every shared listener, including any added
                ' elsewhere, before the file stream itself is closed.
                Trace.Close()
                If Not _file Is Nothing Then
                    _file.Close()
                End If
            End If
        End If
        ' This is set even when disposing is False, so any later call skips all cleanup.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
