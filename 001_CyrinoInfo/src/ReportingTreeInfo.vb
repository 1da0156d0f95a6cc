''' <summary>
''' Carries a reporting tree's id, description and filter list; the parameterless constructor leaves
''' Filters as Nothing, so a list must be assigned before entries are added.
''' </summary>
<Serializable>
Public Class ReportingTreeInfo
    Public Sub New(id As String, description As String, filters As List(Of ReportingTreeFilterInfo))
        Me.Id = id
        Me.Description = description
        Me.Filters = filters
    End Sub

    Public Sub New()
        Me.New(String.Empty, String.Empty, Nothing)
    End Sub

    Public Property Description() As [String]
    Public Property Id() As [String]
    Public Property Filters() As List(Of ReportingTreeFilterInfo)
End Class
