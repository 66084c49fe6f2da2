Imports System.Threading
''' <summary>
''' Runs items one at a time on a dedicated STA thread. Process handlers run on that thread, not on
''' the caller's.
''' </summary>
Public Class STAQueueManager(Of T)

    Private queue As New ArrayList()
    Private _thread As Thread
    Private _interval As Integer
    Private _queueLength As Integer = 0
    Public ReadOnly Property Length() As Integer
        Get
            ' Counts waiting items plus the items of the current batch that are not yet processed.
            Return queue.Count + _queueLength
        End Get
    End Property

    Public Delegate Sub ProcessDelegate(ByVal Item As T)
    Public Event Process As ProcessDelegate

    Public Sub New(ByVal Interval As Integer)
        ' Interval is the pause in milliseconds after each batch and must be positive.
        If Interval <= 0 Then Throw New ArgumentOutOfRangeException("Interval")
        Me._interval = Interval
        _thread = New Thread(AddressOf OnEventOperation)
        _thread.Name = "GALNENIX STA Queue"
        _thread.SetApartmentState(ApartmentState.STA)
        ' The queue ends with Outlook: its thread does not keep the process alive.
        _thread.IsBackground = True
        _thread.Start()
    End Sub

    Public Sub Add(ByVal Item As T)
        SyncLock queue
            queue.Add(Item)
            ' Wakes the worker if it is waiting on an empty queue.
            Monitor.PulseAll(queue)
        End SyncLock
    End Sub

    Private Sub OnEventOperation()
        Try
            While 1 = 1
                Try
                    Dim _tmp As New ArrayList
                    SyncLock queue
                        ' The whole queue is taken as one batch under the lock, so Add is not
                        ' blocked while items are processed.
                        If queue.Count = 0 Then Monitor.Wait(queue)
                        _tmp.AddRange(queue)
                        queue.Clear()
                    End SyncLock
                    _queueLength = _tmp.Count
                    For Each Item As T In _tmp
                        Try
                            ' A failing item is ignored so the rest of the batch and the thread
                            ' keep running.
                            RaiseEvent Process(Item)
                        Catch ex As Exception
                            'for the moment do nothing, because possible is a window deactive, but the thread must be running
                        End Try
                        _queueLength -= 1
                    Next
                Catch ex As Exception
                    'for the moment do nothing, because possible is a window deactive, but the thread must be running
                Finally
                    ' Items added during a batch wait at least one interval before the next batch
                    ' starts.
                    Thread.Sleep(_interval)
                    _queueLength = 0
                End Try
            End While
        Catch ex As Exception
        Finally
            _queueLength = 0
        End Try

    End Sub

End Class
