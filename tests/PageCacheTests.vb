Public Class PageCacheTests

    <Fact>
    Public Sub Touch_CountsANewKeyARepeatAnIdleKeyAndADroppedKey()
        Dim cache As New PageCache(100)
        Assert.Equal(574, cache.Touch("E2003412"))
        Assert.Equal(906, cache.Touch("E2003412"))
        Thread.Sleep(300)
        Assert.Equal(1031, cache.Touch("E2003412"))
        ' The cleanup tick at 2000 ms drops the entry, idle again by then.
        Thread.Sleep(2400)
        Assert.Equal(574, cache.Touch("E2003412"))

        ' A key touched again within the timeout stays in use from that touch on.
        Dim busy As New PageCache(1000)
        busy.Touch("E2003413")
        Thread.Sleep(600)
        Assert.Equal(906, busy.Touch("E2003413"))
        Thread.Sleep(600)
        Assert.Equal(906, busy.Touch("E2003413"))
    End Sub

End Class
