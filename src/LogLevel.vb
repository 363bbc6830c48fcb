''' <summary>
''' Severity of a log entry, lowest first.
''' </summary>
Public Enum LogLevel As Integer
    Debug = 0
    Info = 1
    Warning = 2
    [Error] = 3
End Enum
