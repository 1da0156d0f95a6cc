Imports BICoreModels

''' <summary>
''' A process published for Excel, with the columns it publishes split into dimensions and
''' measures, its parameter columns and the environments it is published to.
''' </summary>
<Serializable()>
Public Class CatalogInfo

    Private _catalogNickname As String = String.Empty
    ''' <summary>
    ''' Starts as Nothing, so CatalogProcess must be set before anything reads through it; the query
    ''' cache, for one, reads its ProcessID and CacheDetails directly.
    ''' </summary>
    Private _catalogProcess As ProcessInfo
    Private _catalogPublishedDimensionColumns As New List(Of ColumnInfo)
    ''' <summary>
    ''' The list and this dictionary of published dimensions are separate collections, and nothing
    ''' here keeps them in step, so code that adds or removes a dimension must update both. The
    ''' dictionary uses the default case-sensitive comparer, so a lookup must lower-case its key,
    ''' for example "sales.region" for the column "Sales.Region".
    ''' </summary>
    Private _catalogPublishedDimensionColumnsDic As New Dictionary(Of String, ColumnInfo)
    Private _catalogPublishedMeasureColumns As New List(Of ColumnInfo)
    ''' <summary>
    ''' Also uses the default case-sensitive comparer, so "Tax" and "tax" would be two different
    ''' parameters.
    ''' </summary>
    Private _catalogParameters As New Dictionary(Of String, ColumnInfo)
    ''' <summary>
    ''' Because an empty list means every environment, a new catalog counts as published everywhere
    ''' until an ID is added.
    ''' </summary>
    Private _catalogEnvironmentPublishList As New List(Of String)
    ''' <summary>
    ''' Holds the enum's zero value until a value is set.
    ''' </summary>
    Private _dataSourceType As DataSourceType
    Private _isUsingSageIntacctRealTimeStoredProcedure As Boolean

    Public Property CatalogNickname() As String
        Get
            Return _catalogNickname
        End Get
        Set(ByVal value As String)
            _catalogNickname = value
        End Set
    End Property

    Public Property CatalogProcess() As ProcessInfo
        Get
            Return _catalogProcess
        End Get
        Set(ByVal value As ProcessInfo)
            _catalogProcess = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the stored list itself, so a caller that adds to it changes this
    ''' catalog. The setter accepts Nothing, and reads then return Nothing; the same holds for the
    ''' other collection properties.
    ''' </summary>
    Public Property CatalogPublishedDimensionColumns() As List(Of ColumnInfo)
        Get
            Return _catalogPublishedDimensionColumns
        End Get
        Set(ByVal value As List(Of ColumnInfo))
            _catalogPublishedDimensionColumns = value
        End Set
    End Property

    ''' <summary>
    ''' The published dimensions keyed by lower-cased ColumnFullName_SourceAndField.
    ''' </summary>
    Public Property CatalogPublishedDimensionColumnsDic() As Dictionary(Of String, ColumnInfo)
        Get
            Return _catalogPublishedDimensionColumnsDic
        End Get
        Set(ByVal value As Dictionary(Of String, ColumnInfo))
            _catalogPublishedDimensionColumnsDic = value
        End Set
    End Property

    Public Property CatalogPublishedMeasureColumns() As List(Of ColumnInfo)
        Get
            Return _catalogPublishedMeasureColumns
        End Get
        Set(ByVal value As List(Of ColumnInfo))
            _catalogPublishedMeasureColumns = value
        End Set
    End Property

    ''' <summary>
    ''' Columns keyed by their ColumnParameter name.
    ''' </summary>
    Public Property CatalogParameters() As Dictionary(Of String, ColumnInfo)
        Get
            Return _catalogParameters
        End Get
        Set(ByVal value As Dictionary(Of String, ColumnInfo))
            _catalogParameters = value
        End Set
    End Property

    ''' <summary>
    ''' IDs of the environments the catalog is published to; empty means all of them.
    ''' </summary>
    Public Property CatalogEnvironmentPublishList() As List(Of String)
        Get
            Return _catalogEnvironmentPublishList
        End Get
        Set(ByVal value As List(Of String))
            _catalogEnvironmentPublishList = value
        End Set
    End Property

    Public Property DataSourceType() As DataSourceType
        Get
            Return _dataSourceType
        End Get
        Set(ByVal value As DataSourceType)
            _dataSourceType = value
        End Set
    End Property

    Public Property IsUsingSageIntacctRealTimeStoredProcedure() As Boolean
        Get
            Return _isUsingSageIntacctRealTimeStoredProcedure
        End Get
        Set(ByVal value As Boolean)
            _isUsingSageIntacctRealTimeStoredProcedure = value
        End Set
    End Property

End Class
