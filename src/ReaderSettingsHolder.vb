' Gives the program one shared ReaderSettings, built and initialized when this class is first
' used.
Imports Westwind.Utilities.Configuration

Public NotInheritable Class ReaderSettingsHolder
    Public Shared Instance As ReaderSettings

    Shared Sub New()
        Instance = New ReaderSettings()
        Instance.Initialize(Nothing, Nothing, Nothing)
    End Sub
End Class
