''' <summary>
''' Logs three entries around a Warning filter, then reads the shared Holders.log back. Each entry
''' carries a fresh Guid, so entries left in the file by earlier runs cannot satisfy the checks.
''' </summary>
Public Class LoggerTests

    <Fact>
    Public Sub Log_DropsEntriesBelowTheFilterAndFillsTheFormat()
        Dim below As String = Guid.NewGuid().ToString()
        Dim atLevel As String = Guid.NewGuid().ToString()
        Dim above As String = Guid.NewGuid().ToString()
        Logger.Initialize()
        Logger.SetFilter(New LevelFilter(LogLevel.Warning))
        Logger.Log(LogLevel.Info, "below {0}", New Object() {below})
        Logger.Log(LogLevel.Warning, "at {0}", New Object() {atLevel})
        ' LogError passes straight to Log, so this Error entry passes the Warning filter and fills
        ' its two placeholders in order.
        Logger.LogError(LogLevel.Error, "{0} in {1}", New Object() {above, "ProcessTags"})

        Dim text As String = File.ReadAllText(Path.Combine(ConfigPathResolver.ResolveConfigDirectory(), "Holders.log"))
        Assert.DoesNotContain(below, text)
        Assert.Contains("at " & atLevel, text)
        Assert.Contains(above & " in ProcessTags", text)
    End Sub

End Class
