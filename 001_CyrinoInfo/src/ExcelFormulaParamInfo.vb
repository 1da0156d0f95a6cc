''' <summary>
''' Serializable holder for one formula parameter: a field ID, its value, and a flag recording
''' whether a not operator goes with it; each value is stored exactly as given, with no trimming or
''' checks.
''' </summary>
<Serializable()>
Public Class ExcelFormulaParamInfo
    Private _fieldID As String
    Private _paramValue As String
    Private _notOperatorIncluded As Boolean
    ''' <summary>
    ''' Leaves both strings as Nothing and the flag False until they are set through the properties.
    ''' </summary>
    Sub New()

    End Sub
    Sub New(ByVal fieldID As String, ByVal value As String, ByVal notOperatorIncluded As Boolean)
        _fieldID = fieldID
        _paramValue = value
        _notOperatorIncluded = notOperatorIncluded
    End Sub
    Property ParamFieldID() As String
        Get
            Return _fieldID
        End Get
        Set(ByVal Value As String)
            _fieldID = Value
        End Set
    End Property

    Property ParamValue() As String
        Get
            Return _paramValue
        End Get
        Set(ByVal Value As String)
            _paramValue = Value
        End Set
    End Property
    Property ParamNotOperatorIncluded() As Boolean
        Get
            Return _notOperatorIncluded
        End Get
        Set(ByVal value As Boolean)
            _notOperatorIncluded = value
        End Set
    End Property
End Class
