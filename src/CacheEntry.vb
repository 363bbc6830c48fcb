''' <summary>
''' Records a key with the UTC times it was created and last accessed, and reports whether the time
''' since the last access is longer than a timeout in milliseconds.
''' </summary>
Public NotInheritable Class CacheEntry

    Private mKey As String
    Private mCreated As Date
    Private mLastAccessed As Date

    Public Sub New(ByVal key As String)
        Me.mKey = key
        Me.mCreated = DateTime.UtcNow
        Me.mLastAccessed = DateTime.UtcNow
    End Sub

    ''' <summary>
    ''' Only the access time moves here, and Created keeps its construction time.
    ''' </summary>
    Public Sub Refresh()
        Me.mLastAccessed = DateTime.UtcNow
    End Sub

    ''' <summary>
    ''' The comparison is strict, so an entry idle for exactly timeoutMs does not count as idle.
    ''' </summary>
    Public Function IsIdleFor(ByVal timeoutMs As Int32) As Boolean
        Dim now As Date = DateTime.UtcNow
        Dim elapsed As System.TimeSpan = now - Me.mLastAccessed

        Return elapsed.TotalMilliseconds > timeoutMs
    End Function

    Public ReadOnly Property Created() As Date
        Get
            Return mCreated
        End Get
    End Property

    Public Property LastAccessed() As Date
        Get
            Return mLastAccessed
        End Get
        Set(ByVal value As Date)
            mLastAccessed = value
        End Set
    End Property

    Public ReadOnly Property Key() As String
        Get
            Return mKey
        End Get
    End Property
End Class
