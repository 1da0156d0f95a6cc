' Loads the nodes of one reporting tree from the data layer and fills each node's
' FiltersWithChilds with the filter lists that apply to it. A node with filters of its own gets
' only its own list. A node without filters takes the lists of its nearest descendants that have
' filters, found recursively by matching ParentId within the same flat list. The data call must
' finish before BuildFullFilter runs, because the walk searches only the loaded list.
Imports Cyrino.Basics
Imports Cyrino.DataAccess
Imports Cyrino.Info
Imports Dratalia.Interfaces

<Serializable()> _
Public Class ReportingTreeNodeBL


    Dim _dal As ReportingTreeNodeDAL

    Public Sub New(ByVal serviceManager As IServiceManager)

        _dal = New ReportingTreeNodeDAL(serviceManager)

    End Sub

    Public Function GetAllObjects(reportingTreeId As String) As List(Of ReportingTreeNodeInfo)
        Try
            Dim reportingTreeNodes As List(Of ReportingTreeNodeInfo) = _dal.GetAllObjects(reportingTreeId)

            BuildFullFilter(reportingTreeNodes)

            Return reportingTreeNodes

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub BuildFullFilter(reportingTreeNodes As List(Of ReportingTreeNodeInfo))
        For Each reportingTreeNode As ReportingTreeNodeInfo In reportingTreeNodes
            If reportingTreeNode.Filters.Count > 0 Then
                ' Each node's filters go in as one separate list, so a parent can hold several
                ' independent lists. For example, node A has no filters and two children: B has
                ' filters, and C has none but its child D has filters. A then gets B's list and
                ' D's list.
                reportingTreeNode.FiltersWithChilds.Add(reportingTreeNode.Filters.ToList())
            Else
                AddChildrenFilter(reportingTreeNodes, reportingTreeNode.FiltersWithChilds, reportingTreeNode.Id)
            End If
        Next
    End Sub

    Private Sub AddChildrenFilter(reportingTreeNodes As List(Of ReportingTreeNodeInfo), filters As List(Of List(Of ReportingTreeNodeFilterInfo)), parentId As String)

        ' FindAll scans the whole flat list for each level, so children are found by ParentId
        ' alone and their position in the list does not matter.
        For Each reportingTreeNode As ReportingTreeNodeInfo In reportingTreeNodes.FindAll(Function(p) p.ParentId = parentId)
            If reportingTreeNode.Filters.Count > 0 Then
                filters.Add(reportingTreeNode.Filters.ToList())
            Else
                ' Recursion stops at the first node on each branch that has filters, so deeper
                ' nodes under that node add nothing to the ancestor.
                AddChildrenFilter(reportingTreeNodes, filters, reportingTreeNode.Id)
            End If
        Next


    End Sub

End Class
