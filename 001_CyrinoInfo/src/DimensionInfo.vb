''' <summary>
''' One dimension of a cube. Parent, global parent and cube are filled only when asked for.
''' </summary>
<Serializable()>
Public Class DimensionInfo

#Region "ENUMS"
    ''' <summary>
    ''' Which dimensions a lookup asks for. Only ebiCube asks the server for star dimensions.
    ''' </summary>
    Public Enum ebieDimensionTypes
        ''' <summary>
        ''' The members take the implicit values 0, 1 and 2 in this order, so reordering or
        ''' inserting a member changes the number that any stored or compared value maps to.
        ''' </summary>
        ebiCube
        ebiCalcul
        Classic
    End Enum
#End Region

    ''' <summary>
    ''' The dimension and parent IDs both start at 0, so these fields alone can't tell a new
    ''' instance from one whose ID really is 0.
    ''' </summary>
    Private mlDimensionID As Long = 0
    Private msCubeID As String = String.Empty
    Private msGlobalDimensionParentID As String = String.Empty
    Private msFieldName As String = String.Empty
    Private msTableName As String = String.Empty
    Private mlDimensionParentID As Long = 0
    Private miOrder As Integer = 0
    ''' <summary>
    ''' 1-based position of the dimension's flag in a slice's dimension level bits.
    ''' </summary>
    Private miLevelOrder As Integer = 0
    ''' <summary>
    ''' Integer flags that start at 0; the class applies no range or check to what is stored.
    ''' </summary>
    Private miIncrementalDimension As Integer = 0
    Private miAttributeDimension As Integer = 0
    ''' <summary>
    ''' These hold object references, so serializing a dimension whose parent, global parent or cube
    ''' has been filled also serializes those objects.
    ''' </summary>
    Private moDimensionParentInfo As DimensionInfo = Nothing
    Private moGlobalDimensionParentInfo As GlobalDimensionInfo = Nothing
    Private moCube As CubeInfo = Nothing

    Public Property DimensionID As Long
        Get
            Return mlDimensionID
        End Get
        Set(value As Long)
            mlDimensionID = value
        End Set
    End Property

    Public Property CubeID As String
        Get
            Return msCubeID
        End Get
        Set(value As String)
            msCubeID = value
        End Set
    End Property

    Public Property GlobalDimensionParentID As String
        Get
            Return msGlobalDimensionParentID
        End Get
        Set(value As String)
            msGlobalDimensionParentID = value
        End Set
    End Property

    Public Property FieldName As String
        Get
            Return msFieldName
        End Get
        Set(value As String)
            msFieldName = value
        End Set
    End Property

    Public Property TableName As String
        Get
            Return msTableName
        End Get
        Set(value As String)
            msTableName = value
        End Set
    End Property

    Public Property DimensionParentID As Long
        Get
            Return mlDimensionParentID
        End Get
        Set(value As Long)
            mlDimensionParentID = value
        End Set
    End Property

    Public Property Order As Integer
        Get
            Return miOrder
        End Get
        Set(value As Integer)
            miOrder = value
        End Set
    End Property

    ''' <summary>
    ''' Since the position is 1-based, a LevelOrder of 3 names the third flag, which is zero-based
    ''' index 2. The default 0 names no flag.
    ''' </summary>
    Public Property LevelOrder As Integer
        Get
            Return miLevelOrder
        End Get
        Set(value As Integer)
            miLevelOrder = value
        End Set
    End Property

    Public Property IncrementalDimension As Integer
        Get
            Return miIncrementalDimension
        End Get
        Set(value As Integer)
            miIncrementalDimension = value
        End Set
    End Property

    Public Property AttributeDimension As Integer
        Get
            Return miAttributeDimension
        End Get
        Set(value As Integer)
            miAttributeDimension = value
        End Set
    End Property

    ''' <summary>
    ''' DimensionParentID and DimensionParentInfo are set separately, and setting one never changes
    ''' the other. Code that moves a dimension must keep both in step, as it must for
    ''' GlobalDimensionParentID with GlobalDimensionParentInfo and for CubeID with Cube.
    ''' </summary>
    Public Property DimensionParentInfo As DimensionInfo
        Get
            Return moDimensionParentInfo
        End Get
        Set(value As DimensionInfo)
            moDimensionParentInfo = value
        End Set
    End Property

    Public Property GlobalDimensionParentInfo As GlobalDimensionInfo
        Get
            Return moGlobalDimensionParentInfo
        End Get
        Set(value As GlobalDimensionInfo)
            moGlobalDimensionParentInfo = value
        End Set
    End Property

    Public Property Cube As CubeInfo
        Get
            Return moCube
        End Get
        Set(value As CubeInfo)
            moCube = value
        End Set
    End Property

End Class
