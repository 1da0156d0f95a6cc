''' <summary>
''' Describes a stored procedure call: its name, a data source id and a list of parameter
''' descriptions. Each parameter records a field name and description, two default values, a prompt
''' id and a StoredProcedureOperator saying how many values it takes. There is no parameterless
''' constructor, so all three values are supplied up front. The parameter list is kept by reference,
''' so changes made through Parameters are seen by every holder of that list.
''' </summary>
<Serializable()>
Public Class StoredProcedureInfo

    Private _name As String = String.Empty

    Private _dataSourceId As String = String.Empty

    ''' <summary>
    ''' No initial list; it holds whatever the constructor received, which may be Nothing.
    ''' </summary>
    Private _parameters As List(Of StoredProcedureParameterInfo)

    Public Sub New(name As String, dsId As String, parameters As List(Of StoredProcedureParameterInfo))
        _name = name
        _dataSourceId = dsId
        _parameters = parameters
    End Sub

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property DataSourceId() As String
        Get
            Return _dataSourceId
        End Get
        Set(value As String)
            _dataSourceId = value
        End Set
    End Property

    Public Property Parameters() As List(Of StoredProcedureParameterInfo)
        Get
            Return _parameters
        End Get
        Set(value As List(Of StoredProcedureParameterInfo))
            _parameters = value
        End Set
    End Property

    ''' <summary>
    ''' Nested type, so outside code names it StoredProcedureInfo.StoredProcedureParameterInfo.
    ''' </summary>
    <Serializable()>
    Public Class StoredProcedureParameterInfo


        Private _fieldName As String = String.Empty

        Private _fieldDescription As String = String.Empty

        Private _defaultValue As String = String.Empty

        Private _secondDefaultValue As String = String.Empty

        Private _promptId As String = String.Empty

        ''' <summary>
        ''' No initializer; the only constructor always assigns it.
        ''' </summary>
        Private _operator As StoredProcedureOperator

        Public Sub New(fieldName As String, fieldDesc As String, defaultVal As String, secondDefaultVal As String, promptId As String, op As StoredProcedureOperator)
            _fieldName = fieldName
            _fieldDescription = fieldDesc
            _defaultValue = defaultVal
            _secondDefaultValue = secondDefaultVal
            _promptId = promptId
            _operator = op
        End Sub

        Public Property FieldName() As String
            Get
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = value
            End Set
        End Property

        Public Property FieldDescription() As String
            Get
                Return _fieldDescription
            End Get
            Set(value As String)
                _fieldDescription = value
            End Set
        End Property

        Public Property DefaultValue() As String
            Get
                Return _defaultValue
            End Get
            Set(value As String)
                _defaultValue = value
            End Set
        End Property

        Public Property SecondDefaultValue() As String
            Get
                Return _secondDefaultValue
            End Get
            Set(value As String)
                _secondDefaultValue = value
            End Set
        End Property

        Public Property PromptId() As String
            Get
                Return _promptId
            End Get
            Set(value As String)
                _promptId = value
            End Set
        End Property

        ''' <summary>
        ''' Named differently from both its field and its enum; it reads and writes _operator.
        ''' </summary>
        Public Property MultiplicityOperator() As StoredProcedureOperator
            Get
                Return _operator
            End Get
            Set(value As StoredProcedureOperator)
                _operator = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Values follow declaration order, Single=0, Multiple=1, FromTo=2; Single is bracketed because
    ''' it is also a VB type keyword.
    ''' </summary>
    Public Enum StoredProcedureOperator
        [Single]
        Multiple
        FromTo
    End Enum

End Class
