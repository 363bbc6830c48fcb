' Keeps string keys as CacheEntry objects and drops those idle longer than TagTimeout_ms. A
' thread-pool timer calls OnCleanupTimer every 2000 ms, starting 2000 ms after construction. Touch
' adds or refreshes entries, and both paths lock syncRoot, so a sweep and a touch never overlap.
Imports System.Threading

Public NotInheritable Class PageCache

    Private Const DefaultTimeoutMs As Int32 = 60000

    Private tagTimeoutMs As Int32
    Private entries As SortedDictionary(Of String, CacheEntry)
    Private expiredKeys As List(Of String)
    Private cleanupTimer As System.Threading.Timer

    Private syncRoot As Object = New Object()
    Public Sub New(ByVal timeoutMs As Int32)
        Me.TagTimeout_ms = timeoutMs
        Me.entries = New SortedDictionary(Of String, CacheEntry)()
        Me.expiredKeys = New List(Of String)()
        Me.cleanupTimer = New System.Threading.Timer(New TimerCallback(AddressOf Me.OnCleanupTimer), Nothing, 2000, 2000)
    End Sub

    Public Property TagTimeout_ms() As Int32
        Get
            Return tagTimeoutMs
        End Get
        Set(ByVal value As Int32)
            tagTimeoutMs = value
        End Set
    End Property

    Private Sub OnCleanupTimer(ByVal state As Object)
        SyncLock syncRoot
            ' Idle keys are gathered first and removed after the loop, because removing from the
            ' SortedDictionary while enumerating it would throw.
            For Each pair As KeyValuePair(Of String, CacheEntry) In Me.entries
                If pair.Value.IsIdleFor(Me.TagTimeout_ms) Then
                    Me.expiredKeys.Add(pair.Key)
                End If
            Next

            For Each expiredKey As String In Me.expiredKeys
                Me.entries.Remove(expiredKey)
            Next

            Me.expiredKeys.Clear()
        End SyncLock
    End Sub

    Public Function Touch(ByVal key As String) As Int32
        Dim result As Int32 = 574
        SyncLock syncRoot
            If Me.entries.ContainsKey(key) Then
                ' An entry that is already idle but not yet swept is refreshed and kept, giving
                ' 1031 instead of 906.
                If Me.entries(key).IsIdleFor(Me.TagTimeout_ms) Then
                    result = 1031
                    Me.entries(key).Refresh()
                Else
                    result = 906
                    Me.entries(key).Refresh()
                End If
                Return result
            End If

            ' A key that is not present gets a new entry, and the call returns 574.
            Me.entries(key) = New CacheEntry(key)
            result = 574
        End SyncLock

        Return result
    End Function
End Class
