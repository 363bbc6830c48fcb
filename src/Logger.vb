Imports System.IO

''' <summary>
''' Appends entries to a log file in the folder ConfigPathResolver gives. The form's thread and the
''' reader's thread both log, so writes are serialized.
''' </summary>
Public NotInheritable Class Logger

    Private Const LogFileName As String = "Holders.log"

    Private Shared ReadOnly _sync As New Object()
    Private Shared _logFile As String
    Private Shared _filter As LevelFilter

    Public Shared Sub Initialize()
        Dim folder As String = ConfigPathResolver.ResolveConfigDirectory()
        Directory.CreateDirectory(folder)
        _logFile = Path.Combine(folder, LogFileName)
    End Sub

    Public Shared Sub SetFilter(ByVal filter As LevelFilter)
        _filter = filter
    End Sub

    ''' <summary>
    ''' An entry below the filter's level is dropped; the format is filled from args.
    ''' </summary>
    Public Shared Sub Log(ByVal level As LogLevel, ByVal format As String, ByVal args() As Object)
        If _filter IsNot Nothing AndAlso Not _filter.Passes(level) Then
            Return
        End If
        If _logFile Is Nothing Then
            Initialize()
        End If
        Dim entry As String = String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} {1} {2}", DateTime.Now, level, String.Format(format, args))
        SyncLock _sync
            File.AppendAllText(_logFile, entry & Environment.NewLine)
        End SyncLock
    End Sub

    Public Shared Sub LogError(ByVal level As LogLevel, ByVal format As String, ByVal args() As Object)
        Log(level, format, args)
    End Sub

End Class
