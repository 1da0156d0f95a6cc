''' <summary>
'''     CubeMeasure class used with the <see cref="Cache"/> object.
''' </summary>
<Serializable()>
Public Class MeasureInfo

#Region "MEMBER VARIABLES"

    ''' <summary>
    ''' Strings start as String.Empty rather than Nothing, so the trimming getters work on a new
    ''' instance; because the setters trim too, assigning Nothing to any trimmed property throws
    ''' NullReferenceException.
    ''' </summary>
    Private mlMeasureID As Long = 0
    Private msCubeID As String = String.Empty
    Private msColumnHeader As String = String.Empty
    Private msGroupHeader As String = String.Empty
    Private msDescription As String = String.Empty
    Private msFieldName As String = String.Empty
    Private msTableName As String = String.Empty
    Private msDataType As String = String.Empty
    Private miAggregateType As Integer = 0


#End Region
#Region "Constructors"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns through the properties, so every string except CubeID is trimmed on the way in, and
    ''' passing Nothing for any trimmed string throws from Trim.
    ''' </summary>
    Public Sub New(ByVal plMeasureID As Long,
                       ByVal psCubeID As String,
                       ByVal psColumnHeader As String,
                       ByVal psGroupHeader As String,
                       ByVal psDescription As String,
                       ByVal psFieldName As String,
                       ByVal psTableName As String,
                       ByVal psDataType As String,
                       ByVal piAggregateType As Integer)


        MeasureID = plMeasureID
        CubeID = psCubeID
        ColumnHeader = psColumnHeader
        GroupHeader = psGroupHeader
        Description = psDescription
        FieldName = psFieldName
        TableName = psTableName
        DataType = psDataType
        AggregateType = piAggregateType

    End Sub
#End Region

    ''' <summary>
    '''     ToString function.
    ''' </summary>
    ''' <returns>
    '''     Returns the Description of this item.
    ''' </returns>
    Public Overrides Function ToString() As String
        ' Returns the trimmed Description, which is String.Empty for a new instance.
        Return Description
    End Function

    ''' <summary>
    '''     Equals function.
    ''' </summary>
    ''' <returns>
    '''     Boolean
    ''' </returns>
    Public Function Equals(ByVal objA As MeasureInfo, ByVal objB As MeasureInfo) As Boolean
        ' Overload that compares its two arguments and ignores this instance. A pair matches only
        ' when both are non-null, the MeasureIDs are equal and the CubeIDs compare equal with
        ' String.Compare, which is case-sensitive: measure 5 in cube "A" and measure 5 in cube "a"
        ' differ. Or and And evaluate both sides, which is harmless here.
        If (objA Is Nothing Or objB Is Nothing) Then
            Equals = False
        ElseIf (objA.MeasureID = objB.MeasureID And String.Compare(objA.CubeID, objB.CubeID) = 0) Then
            Equals = True
        Else
            Equals = False
        End If
    End Function 'Equals

#Region "Properties"
    ''' <summary>
    ''' MeasureID and CubeID together form the identity that Equals tests.
    ''' </summary>
    Public Property MeasureID() As Long
        Get
            Return mlMeasureID
        End Get
        Set(ByVal plMeasureID As Long)
            mlMeasureID = plMeasureID
        End Set
    End Property

    ''' <summary>
    ''' CubeID is the only string stored untrimmed, so Equals sees any leading or trailing spaces:
    ''' "A " and "A" count as different cubes.
    ''' </summary>
    Public Property CubeID() As String
        Get
            Return msCubeID
        End Get
        Set(ByVal psCubeID As String)
            msCubeID = psCubeID
        End Set
    End Property

    Public Property ColumnHeader() As String
        Get
            Return msColumnHeader.Trim
        End Get
        Set(ByVal psColumnHeader As String)
            msColumnHeader = psColumnHeader.Trim
        End Set
    End Property

    Public Property GroupHeader() As String
        Get
            Return msGroupHeader.Trim
        End Get
        Set(ByVal psGroupHeader As String)
            msGroupHeader = psGroupHeader.Trim
        End Set
    End Property

    Public Property Description() As String
        Get
            Return msDescription.Trim
        End Get
        Set(ByVal psDescription As String)
            msDescription = psDescription.Trim
        End Set
    End Property

    Public Property FieldName() As String
        Get
            Return msFieldName.Trim
        End Get
        Set(ByVal psFieldName As String)
            msFieldName = psFieldName.Trim
        End Set
    End Property

    Public Property TableName() As String
        Get
            Return msTableName.Trim
        End Get
        Set(ByVal psTableName As String)
            msTableName = psTableName.Trim
        End Set
    End Property

    Public Property DataType() As String
        Get
            Return msDataType.Trim
        End Get
        Set(ByVal psDataType As String)
            msDataType = psDataType.Trim
        End Set
    End Property

    ''' <summary>
    ''' AggregateType is a plain Integer that starts at 0; no range or enum is enforced here.
    ''' </summary>
    Public Property AggregateType() As Integer
        Get
            Return miAggregateType
        End Get
        Set(ByVal piAggregateType As Integer)
            miAggregateType = piAggregateType
        End Set
    End Property

#End Region

End Class
