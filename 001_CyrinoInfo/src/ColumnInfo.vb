Imports BICoreModels

''' <summary>
''' One column of a process: its source and field, how it reads in lists, its SQL type and its
''' prompt.
''' </summary>
<Serializable()>
Public Class ColumnInfo

    Private _columnName As String = String.Empty
    Private _columnSource As String = String.Empty
    Private _columnParameter As String = String.Empty
    Private _columnDescriptiveName As String = String.Empty
    ''' <summary>
    ''' Nothing until set; the two full-name properties then build their value from the parts.
    ''' </summary>
    Private _columnFullNameSourceAndField As String
    Private _columnFullNameServerCalcAlone As String
    Private _columnServerCalc As String = String.Empty
    Private _columnTextSize As Integer
    ''' <summary>
    ''' Text until set, as the process loader does for any data type it does not map.
    ''' </summary>
    Private _columnType As SqlDbType = SqlDbType.NVarChar
    Private _columnDefault As String = String.Empty
    Private _columnFormat As String = String.Empty
    Private _columnGlobalFormatCategoryType As GlobalFormatCategoryType = GlobalFormatCategoryType.None
    Private _fieldKeyInScript As String = String.Empty
    Private _drataliaDataType As DrataliaDataTypes
    Private _sortOrderForPrompt As SortOrder
    Private _columnPrompt As PromptInfo
    Private _promptNickName As String
    Private _columnPromptRestricted As Integer
    Private _columnVisibleLevel As Integer
    Private _columnFieldType As ColumnFieldType = ColumnFieldType.None

    ''' <summary>
    ''' Lists that hold columns show their descriptive names.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return ColumnDescriptiveName
    End Function

    ''' <summary>
    ''' The field name in its source table.
    ''' </summary>
    Public Property ColumnName() As String
        Get
            Return _columnName
        End Get
        Set(ByVal value As String)
            _columnName = value
        End Set
    End Property

    ''' <summary>
    ''' The table alias; "*SERVER" marks a calculated field.
    ''' </summary>
    Public Property ColumnSource() As String
        Get
            Return _columnSource
        End Get
        Set(ByVal value As String)
            _columnSource = value
        End Set
    End Property

    Public Property ColumnParameter() As String
        Get
            Return _columnParameter
        End Get
        Set(ByVal value As String)
            _columnParameter = value
        End Set
    End Property

    Public Property ColumnDescriptiveName() As String
        Get
            Return _columnDescriptiveName
        End Get
        Set(ByVal value As String)
            _columnDescriptiveName = value
        End Set
    End Property

    ''' <summary>
    ''' "source.field", for example "Sales.Amount", unless a value was set.
    ''' </summary>
    Public Property ColumnFullName_SourceAndField() As String
        Get
            If _columnFullNameSourceAndField Is Nothing Then
                Return ColumnSource & "." & ColumnName
            End If
            Return _columnFullNameSourceAndField
        End Get
        Set(ByVal value As String)
            _columnFullNameSourceAndField = value
        End Set
    End Property

    ''' <summary>
    ''' What a query selects for the column unless a value was set: the calculation in
    ''' parentheses for a calculated field, otherwise "source.field".
    ''' </summary>
    Public Property ColumnFullName_ServerCalcAlone() As String
        Get
            If _columnFullNameServerCalcAlone Is Nothing Then
                If IsCalculatedField Then
                    Return "(" & ColumnServerCalc & ")"
                End If
                Return ColumnFullName_SourceAndField
            End If
            Return _columnFullNameServerCalcAlone
        End Get
        Set(ByVal value As String)
            _columnFullNameServerCalcAlone = value
        End Set
    End Property

    Public Property ColumnServerCalc() As String
        Get
            Return _columnServerCalc
        End Get
        Set(ByVal value As String)
            _columnServerCalc = value
        End Set
    End Property

    Public Property ColumnTextSize() As Integer
        Get
            Return _columnTextSize
        End Get
        Set(ByVal value As Integer)
            _columnTextSize = value
        End Set
    End Property

    Public Property ColumnType() As SqlDbType
        Get
            Return _columnType
        End Get
        Set(ByVal value As SqlDbType)
            _columnType = value
        End Set
    End Property

    Public Property ColumnDefault() As String
        Get
            Return _columnDefault
        End Get
        Set(ByVal value As String)
            _columnDefault = value
        End Set
    End Property

    Public Property ColumnFormat() As String
        Get
            Return _columnFormat
        End Get
        Set(ByVal value As String)
            _columnFormat = value
        End Set
    End Property

    Public Property ColumnGlobalFormatCategoryType() As GlobalFormatCategoryType
        Get
            Return _columnGlobalFormatCategoryType
        End Get
        Set(ByVal value As GlobalFormatCategoryType)
            _columnGlobalFormatCategoryType = value
        End Set
    End Property

    Public Property FieldKeyInScript() As String
        Get
            Return _fieldKeyInScript
        End Get
        Set(ByVal value As String)
            _fieldKeyInScript = value
        End Set
    End Property

    Public Property DrataliaDataType() As DrataliaDataTypes
        Get
            Return _drataliaDataType
        End Get
        Set(ByVal value As DrataliaDataTypes)
            _drataliaDataType = value
        End Set
    End Property

    Public Property SortOrderForPrompt() As SortOrder
        Get
            Return _sortOrderForPrompt
        End Get
        Set(ByVal value As SortOrder)
            _sortOrderForPrompt = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing for a column without a prompt. A prompted column starts with an empty PromptInfo
    ''' that is filled from PromptNickName on first use.
    ''' </summary>
    Public Property ColumnPrompt() As PromptInfo
        Get
            Return _columnPrompt
        End Get
        Set(ByVal value As PromptInfo)
            _columnPrompt = value
        End Set
    End Property

    Public Property PromptNickName() As String
        Get
            Return _promptNickName
        End Get
        Set(ByVal value As String)
            _promptNickName = value
        End Set
    End Property

    Public Property ColumnPromptRestricted() As Integer
        Get
            Return _columnPromptRestricted
        End Get
        Set(ByVal value As Integer)
            _columnPromptRestricted = value
        End Set
    End Property

    ''' <summary>
    ''' The security level a user needs to see the column.
    ''' </summary>
    Public Property ColumnVisibleLevel() As Integer
        Get
            Return _columnVisibleLevel
        End Get
        Set(ByVal value As Integer)
            _columnVisibleLevel = value
        End Set
    End Property

    Public Property ColumnFieldType() As ColumnFieldType
        Get
            Return _columnFieldType
        End Get
        Set(ByVal value As ColumnFieldType)
            _columnFieldType = value
        End Set
    End Property

    Public ReadOnly Property IsCalculatedField() As Boolean
        Get
            Return ColumnSource = "*SERVER"
        End Get
    End Property

    Public ReadOnly Property IsSQLTypeNumeric() As Boolean
        Get
            Select Case ColumnType
                Case SqlDbType.BigInt, SqlDbType.Int, SqlDbType.SmallInt, SqlDbType.TinyInt,
                     SqlDbType.Decimal, SqlDbType.Float, SqlDbType.Real, SqlDbType.Money, SqlDbType.SmallMoney
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IsPromptable() As Boolean
        Get
            Return ColumnPrompt IsNot Nothing
        End Get
    End Property

End Class
