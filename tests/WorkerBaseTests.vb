''' <summary>
''' Runs a small WorkerBase subclass through Start and StopWorkers twice. One loop honours StopEvent
''' and the other sleeps through it, which checks the return value, the thread name and the
''' background flag.
''' </summary>
Public Class WorkerBaseTests

    Private NotInheritable Class LoopWorker
        Inherits WorkerBase

        Private ReadOnly _ignoresStop As Boolean
        Public LoopThreadName As String
        Public RanInBackground As Boolean
        Public Ended As Boolean

        Public Sub New(ByVal ignoresStop As Boolean)
            _ignoresStop = ignoresStop
        End Sub

        Public Overrides ReadOnly Property ThreadName As String
            Get
                Return "test worker"
            End Get
        End Property

        Protected Overrides Sub RunReadLoop()
            LoopThreadName = Thread.CurrentThread.Name
            RanInBackground = Thread.CurrentThread.IsBackground
            If _ignoresStop Then
                ' Sleeps for a second regardless of the stop signal, so a short join cannot see
                ' this thread end.
                Thread.Sleep(1000)
            Else
                ' Polls StopEvent every 10 ms. WaitOne returns True once StopWorkers sets the
                ' event, which ends the loop.
                Do Until StopEvent.WaitOne(10)
                Loop
            End If
            Ended = True
        End Sub
    End Class

    <Fact>
    Public Sub StopWorkers_EndsAStartedWorkerOnItsNamedBackgroundThread()
        Dim worker As New LoopWorker(False)
        worker.Start()
        Assert.True(WorkerBase.StopWorkers(5000, New WorkerBase() {worker}))
        Assert.True(worker.Ended)
        Assert.Equal("test worker", worker.LoopThreadName)
        Assert.True(worker.RanInBackground)
    End Sub

    <Fact>
    Public Sub StopWorkers_SaysSoWhenAWorkerOutlivesTheTimeout()
        Dim worker As New LoopWorker(True)
        worker.Start()
        ' The 50 ms budget runs out while the thread still sleeps, so Join returns False and
        ' StopWorkers reports it. The background thread finishes later on its own.
        Assert.False(WorkerBase.StopWorkers(50, New WorkerBase() {worker}))
        Assert.False(worker.Ended)
    End Sub

End Class
