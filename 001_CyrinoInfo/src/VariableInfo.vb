''' <summary>
''' Describes a named variable with a description, syntax text and a type that is either a constant
''' or a VBScript. The typed constructor puts its last argument into either the script or the value
''' slot according to that type and empties the other, so a freshly built instance holds only one.
''' The properties afterwards set each field on its own and do not repeat that split.
''' </summary>
<Serializable()>
Public Class VariableInfo

    Public Sub New()
    End Sub

    Public Sub New(varName As String, varDesc As String, varSyntax As String, varType As VariableTypeEnum, varScriptOrConstant As String)
        Dim lType As VariableTypeEnum

        _variableName = varName
        _variableDescription = varDesc
        _variableSyntax = varSyntax
        _variableType = varType

        lType = _variableType
        ' E.g. type Constant with "42" gives VariableValue "42" and an empty VariableScript, while
        ' VBScript with the same text gives the reverse; any type other than VBScript takes the
        ' value branch.
        Select Case lType
            Case VariableInfo.VariableTypeEnum.VBScript
                _variableScript = varScriptOrConstant
                _variableValue = String.Empty
            Case Else
                _variableValue = varScriptOrConstant
                _variableScript = String.Empty
        End Select
    End Sub

    ''' <summary>
    ''' Constant is 0 and VBScript is 1; Constant is also the field default.
    ''' </summary>
    Enum VariableTypeEnum
        Constant
        VBScript
    End Enum

    ''' <summary>
    ''' Field initializers run before any constructor body in VB, so placing them after the
    ''' constructors still gives the parameterless constructor empty strings and type Constant.
    ''' </summary>
    Private _variableName As String = String.Empty
    Private _variableDescription As String = String.Empty
    Private _variableSyntax As String = String.Empty
    Private _variableType As VariableTypeEnum = VariableTypeEnum.Constant
    Private _variableValue As String = String.Empty
    Private _variableScript As String = String.Empty

    Public Property VariableName() As String
        Set(value As String)
            _variableName = value
        End Set
        Get
            Return _variableName
        End Get
    End Property

    Public Property VariableDescription() As String
        Set(value As String)
            _variableDescription = value
        End Set
        Get
            Return _variableDescription
        End Get
    End Property

    Public Property VariableSyntax() As String
        Set(value As String)
            _variableSyntax = value
        End Set
        Get
            Return _variableSyntax
        End Get
    End Property

    Public Property VariableType() As VariableTypeEnum
        Set(value As VariableTypeEnum)
            _variableType = value
        End Set
        Get
            Return _variableType
        End Get
    End Property

    Public Property VariableValue() As String
        Set(value As String)
            _variableValue = value
        End Set
        Get
            Return _variableValue
        End Get
    End Property

    Public Property VariableScript() As String
        Set(value As String)
            _variableScript = value
        End Set
        Get
            Return _variableScript
        End Get
    End Property

End Class
