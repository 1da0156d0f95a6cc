''' <summary>
''' An application link: a file or command that the add-in offers for a process.
''' </summary>
<Serializable()>
Public Class AppLinksInfo

    ''' <summary>
    ''' Every field starts as String.Empty, so a link built without setting a member reads back
    ''' empty text rather than Nothing. The setters below store whatever they get, Nothing included,
    ''' with no check or trimming.
    ''' </summary>
    Private _id As String = String.Empty
    Private _description As String = String.Empty
    Private _appLinkContent As String = String.Empty
    Private _appLinkFileType As String = String.Empty
    Private _appLinkParametersName As String = String.Empty

    ''' <summary>
    ''' Id is a plain stored string. Nothing here checks that it is unique or non-empty, so a caller
    ''' that keys links by it has to ensure that itself.
    ''' </summary>
    Public Property Id() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Public Property AppLinkContent() As String
        Get
            Return _appLinkContent
        End Get
        Set(ByVal value As String)
            _appLinkContent = value
        End Set
    End Property

    Public Property AppLinkFileType() As String
        Get
            Return _appLinkFileType
        End Get
        Set(ByVal value As String)
            _appLinkFileType = value
        End Set
    End Property

    Public Property AppLinkParametersName() As String
        Get
            Return _appLinkParametersName
        End Get
        Set(ByVal value As String)
            _appLinkParametersName = value
        End Set
    End Property

End Class
