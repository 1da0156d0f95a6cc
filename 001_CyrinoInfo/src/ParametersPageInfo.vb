' Pairs a process ID with the list of parameters for its parameters page. Each parameter is a name
' and a default value held in the nested ProcessParameterInfo, and nothing is trimmed or checked.
Imports System.Collections.Generic
''' <summary>
'''     ParametersPageInfo class used with the <see cref="Cache"/> object.
''' </summary>
<Serializable()>
Public Class ParametersPageInfo

    <Serializable()>
    Public Class ProcessParameterInfo
        Private _name As String
        Private _defaultValue As String

        ''' <summary>
        ''' With no parameterless constructor, each parameter must be created with a name and a
        ''' value, either of which may be Nothing.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal value As String)
            _name = name
            _defaultValue = value
        End Sub

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal Value As String)
                _name = Value
            End Set
        End Property
        Public Property DefaultValue() As String
            Get
                Return _defaultValue
            End Get
            Set(ByVal Value As String)
                _defaultValue = Value
            End Set
        End Property
    End Class

    Private _processID As String

    Private _parameters As List(Of ProcessParameterInfo)

    ''' <summary>
    ''' Keeps the caller's list object itself, so later changes made through either reference are
    ''' seen by both.
    ''' </summary>
    Public Sub New(ByVal pid As String, ByVal parameters As List(Of ProcessParameterInfo))
        _processID = pid
        _parameters = parameters
    End Sub

    Public Property ProcessID() As String
        Get
            Return _processID
        End Get
        Set(ByVal Value As String)
            _processID = Value
        End Set
    End Property

    Public Property Parameters() As List(Of ProcessParameterInfo)
        Get
            Return _parameters
        End Get
        Set(ByVal Value As List(Of ProcessParameterInfo))
            _parameters = Value
        End Set
    End Property

End Class
