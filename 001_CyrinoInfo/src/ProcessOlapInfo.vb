''' <summary>
''' Serializable cube link for a process, holding a cube ID, a slice field and an integer version;
''' both strings start as String.Empty, so ProcessInfo.IsCube can read their lengths on a new
''' instance.
''' </summary>
<Serializable()>
Public Class ProcessOlapInfo

    Private _cubeID As String = String.Empty
    Private _sliceField As String = String.Empty
    Private _version As Integer = 0

    Public Property CubeID() As String
        Get
            Return _cubeID
        End Get
        Set(ByVal Value As String)
            _cubeID = Value
        End Set
    End Property

    Public Property SliceField() As String
        Get
            Return _sliceField
        End Get
        Set(ByVal Value As String)
            _sliceField = Value
        End Set
    End Property

    Public Property Version() As Integer
        Get
            Return _version
        End Get
        Set(ByVal Value As Integer)
            _version = Value
        End Set
    End Property

End Class
