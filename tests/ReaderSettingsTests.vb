''' <summary>
''' Checks that ReaderSettings loaded through Initialize with no provider gives the constructor's
''' defaults when no ini file exists. It also checks that it reads back every property that the
''' holder's instance saved.
''' </summary>
Public Class ReaderSettingsTests

    Private Shared Function LoadLikeTheHolder() As ReaderSettings
        Dim settings As New ReaderSettings()
        settings.Initialize(Nothing, Nothing, Nothing)
        Return settings
    End Function

    <Fact>
    Public Sub Initialize_WithNoFileYet_GivesTheDefaults()
        Dim folder As String = ConfigPathResolver.ResolveConfigDirectory()
        Directory.CreateDirectory(folder)
        ' Every .ini file in the configuration folder is deleted, so a file saved by another test
        ' cannot feed values into the loaded settings.
        For Each iniFile As String In Directory.GetFiles(folder, "*.ini")
            File.Delete(iniFile)
        Next
        Dim defaults As New ReaderSettings()
        Dim loaded As ReaderSettings = LoadLikeTheHolder()
        ' Compares every public property by value, so a newly added property is covered without
        ' changing the test.
        For Each setting In GetType(ReaderSettings).GetProperties()
            Assert.Equal(setting.GetValue(defaults), setting.GetValue(loaded))
        Next
    End Sub

    <Fact>
    Public Sub Save_OnTheHolder_IsReadBackByAFreshSettings()
        Dim settings As ReaderSettings = ReaderSettingsHolder.Instance
        settings.WindowBounds = New Rectangle(10, 20, 640, 480)
        settings.WindowState = FormWindowState.Maximized
        settings.DebugLogging = True
        settings.Password = "open sesame"
        settings.InstalledResourceCode2 = "second"
        settings.InstalledResourceCode3 = "third"
        settings.StartAtLogin = True
        settings.Antenna = 2
        settings.UseAnt1 = False
        settings.UseAnt2 = True
        settings.RfidPower = 23.5
        settings.RxSensitivity = -60
        settings.TagTimeout = 30
        settings.UseMultiAntenna = True
        ' A value that contains equals signs checks that text after the first = survives the round
        ' trip intact.
        settings.LicenseKey = "key=with=equals"
        Assert.True(settings.Save())

        Dim defaults As New ReaderSettings()
        Dim loaded As ReaderSettings = LoadLikeTheHolder()
        For Each setting In GetType(ReaderSettings).GetProperties()
            ' Each value set above must differ from its default, or the read-back check could pass
            ' without the value being saved. So every property needs a line above.
            Assert.NotEqual(setting.GetValue(defaults), setting.GetValue(settings))
            Assert.Equal(setting.GetValue(settings), setting.GetValue(loaded))
        Next
    End Sub

End Class
