''' <summary>
''' Serializable holder for three per-process integer settings: query timeout, maximum record count
''' and the record count to optimize for. Each starts at 0 and is stored exactly as set, with no
''' range checks or fallback values.
''' </summary>
<Serializable()>
Public Class ProcessPerformanceInfo

    Private _queryTimeout As Integer
    Private _maximumRecords As Integer
    Private _optimizeForRecords As Integer

    Public Property QueryTimeout() As Integer
        Get
            Return _queryTimeout
        End Get
        Set(ByVal Value As Integer)
            _queryTimeout = Value
        End Set
    End Property

    Public Property MaximumRecords() As Integer
        Get
            Return _maximumRecords
        End Get
        Set(ByVal Value As Integer)
            _maximumRecords = Value
        End Set
    End Property

    Public Property OptimizeForRecords() As Integer
        Get
            Return _optimizeForRecords
        End Get
        Set(ByVal Value As Integer)
            _optimizeForRecords = Value
        End Set
    End Property
End Class
