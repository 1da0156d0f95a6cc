''' <summary>
'''     Global dimension class used with the Cache object.
'''     See <see cref="Cache.CacheCurrent"/>
''' </summary>
''' <remarks>
'''     This class was generated for the Basics.Info object layer.
'''     This layer is used with the Cache object  <see cref="Cache.CacheCurrent"/>.
'''     This object is generally used to store the equivalent of one record in the
'''     GlobalDimensions table or collection. This information is commonly used in UserGroup designs.
''' </remarks>
<Serializable()>
Public Class GlobalDimensionInfo
    Implements IComparable

#Region "ENUMS"
    ''' <summary>
    ''' Kinds of record an item can be. A new instance defaults to STAR_ELEM.
    ''' </summary>
    Public Enum ebieGlobalDimensionTypes
        STAR_DIM
        STAR_ELEM
    End Enum
#End Region

#Region "MEMBER VARIABLES"

    ''' <summary>
    ''' String fields start as String.Empty rather than Nothing, so the trimming getters below can
    ''' be read on an instance built with the parameterless constructor.
    ''' </summary>
    Private msGlobalDimensionID As String = String.Empty
    Private msCode As String = String.Empty
    Private msDescription As String = String.Empty
    Private miRecordType As ebieGlobalDimensionTypes = ebieGlobalDimensionTypes.STAR_ELEM
    Private msDataType As String = String.Empty
    Private mlScriptID As Long = 0
    Private msColumnheader As String = String.Empty
    Private msGroupHeader As String = String.Empty
    Private msParentID As String = String.Empty
    Private miOrder As Integer = 0
#End Region
#Region "Constructors"

    Public Sub New()

    End Sub
    ''' <summary>
    '''     Constructor for GlobalDimensions info class to set values.
    ''' </summary>
    ''' <param name="psGlobalDimensionID">SystemID for this global dimensions.</param>
    ''' <param name="psCode">StarID for this GD.</param>
    ''' <param name="psDescription">Short description for this GD.</param>
    ''' <param name="piRecordType">Dimension element flag. Used in Designs.</param>
    ''' <param name="psDataType">Data type. Used in Database schema calls.</param>
    ''' <param name="plScriptID">Not used.</param>
    ''' <param name="psColumnHeader">Used in Designs.</param>
    ''' <param name="psGroupHeader">Used in Designs.</param>
    ''' <param name="psParentID">Used in Designs.</param>
    ''' <param name="piOrder">Used in Designs.</param>
    Public Sub New(ByVal psGlobalDimensionID As String, ByVal psCode As String, ByVal psDescription As String,
                   ByVal piRecordType As ebieGlobalDimensionTypes, ByVal psDataType As String, ByVal plScriptID As Long,
                   ByVal psColumnHeader As String, ByVal psGroupHeader As String, ByVal psParentID As String, ByVal piOrder As Integer)

        ' Values are assigned through the properties, not the fields, so the setters' trimming
        ' applies: a psCode of " 12 " is stored as "12". Passing Nothing for Code, Description,
        ' DataType, ColumnHeader or GroupHeader throws NullReferenceException at Trim.
        ' psGlobalDimensionID and psParentID are stored exactly as given.
        GlobalDimensionID = psGlobalDimensionID
        Code = psCode
        Description = psDescription
        RecordType = piRecordType
        DataType = psDataType
        ScriptID = plScriptID
        ColumnHeader = psColumnHeader
        GroupHeader = psGroupHeader
        ParentID = psParentID
        Order = piOrder

    End Sub
#End Region

    ''' <summary>
    '''     ToString function.
    ''' </summary>
    ''' <returns>
    '''     Returns the Description of this item.
    ''' </returns>
    Public Overrides Function ToString() As String
        ' Returns the trimmed description, so list displays and string concatenation show that
        ' text. An instance built with the parameterless constructor gives an empty string.
        Return Description
    End Function 'ToString

    ''' <summary>
    '''     Equals function.
    ''' </summary>
    ''' <returns>
    '''     Boolean
    ''' </returns>
    Public Function Equals(ByVal objA As GlobalDimensionInfo, ByVal objB As GlobalDimensionInfo) As Boolean
        ' Identity is GlobalDimensionID alone, compared with String.Compare, which is
        ' case-sensitive and culture-sensitive. Code, description and the other fields are
        ' ignored. Nothing on either side gives False. This two-argument overload does not read Me
        ' and does not override Object.Equals, so collections that call Equals(Object) still
        ' compare references.
        If (objA Is Nothing Or objB Is Nothing) Then
            Equals = False
        ElseIf (String.Compare(objA.GlobalDimensionID, objB.GlobalDimensionID) = 0) Then
            Equals = True
        Else
            Equals = False
        End If
    End Function 'Equals

    ''' <summary>
    '''     Reqired to implement the IComparable inteface.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        ' Orders by GlobalDimensionID with the same comparison Equals uses, so sorting a list
        ' gives ID order. Nothing sorts before any instance. An argument of another type throws
        ' InvalidCastException from CType.
        If obj Is Nothing Then Return 1

        If String.Compare(Me.GlobalDimensionID, CType(obj, GlobalDimensionInfo).GlobalDimensionID) = 0 Then
            Return 0
        ElseIf String.Compare(Me.GlobalDimensionID, CType(obj, GlobalDimensionInfo).GlobalDimensionID) > 0 Then
            Return 1
        Else
            Return -1
        End If

    End Function

#Region "Properties"

    ''' <summary>
    '''     GlobalDimension ID property.
    ''' </summary>
    ''' <value>
    '''     Takes a String value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property GlobalDimensionID() As String
        Get
            ' The ID is stored untrimmed, unlike Code and the header fields, so " A" and "A" are
            ' different identities for Equals and CompareTo.
            Return msGlobalDimensionID
        End Get
        Set(ByVal psGlobalDimensionID As String)
            msGlobalDimensionID = psGlobalDimensionID
        End Set
    End Property

    ''' <summary>
    '''     Code property.
    ''' </summary>
    ''' <value>
    '''     Takes a String value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property Code() As String
        Get
            Return msCode.Trim
        End Get
        Set(ByVal psCode As String)
            msCode = psCode.Trim
        End Set
    End Property

    ''' <summary>
    '''     Description property.
    ''' </summary>
    ''' <value>
    '''     Takes a String value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property Description() As String
        Get
            Return msDescription.Trim
        End Get
        Set(ByVal psDescription As String)
            msDescription = psDescription.Trim
        End Set
    End Property

    ''' <summary>
    '''     DimOrElem property.
    ''' </summary>
    ''' <value>
    '''     Takes a Global Dimension Type value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property RecordType() As ebieGlobalDimensionTypes
        Get
            Return miRecordType
        End Get
        Set(ByVal piRecordType As ebieGlobalDimensionTypes)
            miRecordType = piRecordType
        End Set
    End Property

    ''' <summary>
    '''     DataType property.
    ''' </summary>
    ''' <value>
    '''     Takes a String value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property DataType() As String
        Get
            Return msDataType.Trim
        End Get
        Set(ByVal psDataType As String)
            msDataType = psDataType.Trim
        End Set
    End Property

    ''' <summary>
    '''     ScriptID property.
    ''' </summary>
    ''' <value>
    '''     Takes a Long value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property ScriptID() As Long
        Get
            Return mlScriptID
        End Get
        Set(ByVal plScriptID As Long)
            mlScriptID = plScriptID
        End Set
    End Property

    ''' <summary>
    '''     ColumnHeader property.
    ''' </summary>
    ''' <value>
    '''     Takes a String value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property ColumnHeader() As String
        Get
            Return msColumnheader.Trim
        End Get
        Set(ByVal psColumnHeader As String)
            msColumnheader = psColumnHeader.Trim
        End Set
    End Property

    ''' <summary>
    '''     GroupHeader property.
    ''' </summary>
    ''' <value>
    '''     Takes a String value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property GroupHeader() As String
        Get
            Return msGroupHeader.Trim
        End Get
        Set(ByVal psGroupHeader As String)
            msGroupHeader = psGroupHeader.Trim
        End Set
    End Property

    ''' <summary>
    '''     ParentID property.
    ''' </summary>
    ''' <value>
    '''     Takes a String value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property ParentID() As String
        Get
            ' ParentID is also kept untrimmed and may hold Nothing.
            Return msParentID
        End Get
        Set(ByVal psParentID As String)
            msParentID = psParentID
        End Set
    End Property

    ''' <summary>
    '''     Order property.
    ''' </summary>
    ''' <value>
    '''     Takes an Integer value.
    ''' </value>
    ''' <returns>
    '''     Returns the value of this property.
    ''' </returns>
    Public Property Order() As Integer
        Get
            Return miOrder
        End Get
        Set(ByVal piOrder As Integer)
            miOrder = piOrder
        End Set
    End Property

#End Region

End Class 'GlobalDimensionInfo
