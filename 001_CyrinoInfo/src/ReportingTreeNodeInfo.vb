''' <summary>
''' Carries one reporting tree node: id, description, tab name, type, parent id, order, a
''' distributable flag, a flat filter list and a list of filter groups. The parameterless
''' constructor gives empty strings, Order 0, IsDistributable False and Nothing for both lists.
''' </summary>
<Serializable>
Public Class ReportingTreeNodeInfo
    ''' <summary>
    ''' tabName is the last parameter though it is assigned third, so positional callers must pass
    ''' it after filterWithChilds.
    ''' </summary>
    Public Sub New(id As String, description As String, type As String, parentId As String, order As Integer, isDistributable As Boolean, filters As List(Of ReportingTreeNodeFilterInfo), filterWithChilds As List(Of List(Of ReportingTreeNodeFilterInfo)), tabName As String)
        Me.Id = id
        Me.Description = description
        Me.TabName = tabName
        Me.Type = type
        Me.ParentId = parentId
        Me.Order = order
        Me.IsDistributable = isDistributable
        Me.Filters = filters
        Me.FiltersWithChilds = filterWithChilds
    End Sub

    Public Sub New()
        Me.New(String.Empty, String.Empty, String.Empty, String.Empty, 0, False, Nothing, Nothing, String.Empty)
    End Sub

    Public Property Id() As [String]
    Public Property Description() As [String]
    Public Property TabName() As [String]
    Public Property Type() As [String]
    Public Property ParentId() As [String]
    Public Property Order() As Integer
    Public Property IsDistributable() As Boolean
    Public Property Filters() As List(Of ReportingTreeNodeFilterInfo)
    Public Property FiltersWithChilds() As List(Of List(Of ReportingTreeNodeFilterInfo))
End Class
