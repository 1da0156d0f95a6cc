''' <summary>
''' Pairs a filter id with its value; the parameterless constructor sets both to empty strings.
''' </summary>
<Serializable>
Public Class ReportingTreeNodeFilterInfo

    Public Sub New(id As String, value As String)
        Me.Id = id
        Me.Value = value
    End Sub

    Public Sub New()
        Me.New(String.Empty, String.Empty)
    End Sub

    Public Property Id() As [String]
    Public Property Value() As [String]

End Class
