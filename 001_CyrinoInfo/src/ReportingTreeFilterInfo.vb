''' <summary>
''' Pairs a filter id with a GlobalParameter string; the parameterless constructor sets both to
''' empty strings.
''' </summary>
<Serializable>
Public Class ReportingTreeFilterInfo

    Public Sub New(id As String, globalParameter As String)
        Me.Id = id
        Me.GlobalParameter = globalParameter
    End Sub

    Public Sub New()
        Me.New(String.Empty, String.Empty)
    End Sub

    Public Property Id() As [String]
    Public Property GlobalParameter() As [String]

End Class
