''' <summary>
''' An environment the user may query: its ID, short name and label.
''' </summary>
<Serializable()>
Public Class EnvironmentInfo

    ''' <summary>
    ''' All three fields start as String.Empty. The query cache records EnvironmentID on each entry,
    ''' and its resets match that ID ignoring case, so IDs that differ only in case count as one
    ''' environment there.
    ''' </summary>
    Private _environmentID As String = String.Empty
    Private _environmentNickname As String = String.Empty
    Private _environmentLabel As String = String.Empty

    Public Property EnvironmentID() As String
        Get
            Return _environmentID
        End Get
        Set(ByVal value As String)
            _environmentID = value
        End Set
    End Property

    Public Property EnvironmentNickname() As String
        Get
            Return _environmentNickname
        End Get
        Set(ByVal value As String)
            _environmentNickname = value
        End Set
    End Property

    Public Property EnvironmentLabel() As String
        Get
            Return _environmentLabel
        End Get
        Set(ByVal value As String)
            _environmentLabel = value
        End Set
    End Property

End Class
