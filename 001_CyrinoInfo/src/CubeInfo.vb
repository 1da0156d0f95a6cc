''' <summary>
''' One OLAP cube: its tables, its slice field and, when loaded with them, its dimensions.
''' </summary>
<Serializable()>
Public Class CubeInfo

    ''' <summary>
    ''' The string fields start as String.Empty, so they read back as empty text, never Nothing,
    ''' until a caller sets Nothing.
    ''' </summary>
    Private msCubeID As String = String.Empty
    Private msDescription As String = String.Empty
    Private msCubeTableNamePrefix As String = String.Empty
    Private msSliceFieldName As String = String.Empty
    Private msDatabaseType As String = String.Empty
    ''' <summary>
    ''' An Integer flag that starts at 0. The class puts no range on it, so any value the loader
    ''' stores is kept as given.
    ''' </summary>
    Private miActive As Integer = 0
    ''' <summary>
    ''' When set, the dictionary is whatever the loader built; with a default comparer, a field name
    ''' must match in case to be found.
    ''' </summary>
    Private moDimensions As Dictionary(Of String, DimensionInfo) = Nothing

    Public Property CubeID As String
        Get
            Return msCubeID
        End Get
        Set(value As String)
            msCubeID = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return msDescription
        End Get
        Set(value As String)
            msDescription = value
        End Set
    End Property

    Public Property CubeTableNamePrefix As String
        Get
            Return msCubeTableNamePrefix
        End Get
        Set(value As String)
            msCubeTableNamePrefix = value
        End Set
    End Property

    Public Property SliceFieldName As String
        Get
            Return msSliceFieldName
        End Get
        Set(value As String)
            msSliceFieldName = value
        End Set
    End Property

    Public Property DatabaseType As String
        Get
            Return msDatabaseType
        End Get
        Set(value As String)
            msDatabaseType = value
        End Set
    End Property

    Public Property Active As Integer
        Get
            Return miActive
        End Get
        Set(value As Integer)
            miActive = value
        End Set
    End Property

    ''' <summary>
    ''' Keyed by the dimension's field name. Nothing unless the cube was loaded with its
    ''' dimensions.
    ''' </summary>
    Public Property Dimensions As Dictionary(Of String, DimensionInfo)
        Get
            Return moDimensions
        End Get
        Set(value As Dictionary(Of String, DimensionInfo))
            moDimensions = value
        End Set
    End Property

End Class
