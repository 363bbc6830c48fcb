Imports System.Threading

''' <summary>
''' Runs RunReadLoop on a background thread named ThreadName. The loop watches StopEvent and ends
''' when it is set.
''' </summary>
Public MustInherit Class WorkerBase

    Private _thread As Thread

    Protected ReadOnly StopEvent As New ManualResetEvent(False)

    Public MustOverride ReadOnly Property ThreadName As String

    Protected MustOverride Sub RunReadLoop()

    Public Sub Start()
        _thread = New Thread(AddressOf RunReadLoop)
        _thread.Name = ThreadName
        _thread.IsBackground = True
        _thread.Start()
    End Sub

    ''' <summary>
    ''' Signals every worker to stop, then waits for their threads, all within timeoutMs in total.
    ''' True when every started thread has ended.
    ''' </summary>
    Public Shared Function StopWorkers(ByVal timeoutMs As Integer, ByVal workers() As WorkerBase) As Boolean
        For Each worker As WorkerBase In workers
            worker.StopEvent.Set()
        Next
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Dim allEnded As Boolean = True
        For Each worker As WorkerBase In workers
            If worker._thread IsNot Nothing Then
                Dim remaining As Integer = CInt(Math.Max(0, timeoutMs - clock.ElapsedMilliseconds))
                allEnded = worker._thread.Join(remaining) AndAlso allEnded
            End If
        Next
        Return allEnded
    End Function

End Class
