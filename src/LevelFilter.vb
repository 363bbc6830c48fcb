''' <summary>
''' Lets through the entries at or above its level.
''' </summary>
Public NotInheritable Class LevelFilter

    Private ReadOnly _level As LogLevel

    Public Sub New(ByVal level As LogLevel)
        _level = level
    End Sub

    Public Function Passes(ByVal level As LogLevel) As Boolean
        Return level >= _level
    End Function

End Class
