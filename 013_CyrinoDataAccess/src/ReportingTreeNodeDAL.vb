''' <summary>
''' Loads the nodes of one reporting tree, identified by its id, from the reporting-tree service
''' client and maps each node view model to an Info.ReportingTreeNodeInfo. GetAllObjects stores the
''' response's EventEntity first, then maps every node, returns Nothing for an empty result, or
''' throws with the last error message when the result flag is false.
''' </summary>
Public Class ReportingTreeNodeDAL
    Inherits BaseDAL

#Region "Constructors"
    Public Sub New(serviceManager As Dratalia.Interfaces.IServiceManager)
        MyBase.New(serviceManager)
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Scalar fields are copied directly, except that Type becomes its string form and NodeOrder is
    ''' stored as Order. Each filter value becomes a ReportingTreeNodeFilterInfo of FilterId and
    ''' Value. FiltersWithChilds starts as an empty list and nothing here fills it.
    ''' </summary>
    Private Function FillObjectInfo(reportingTreeNode As BICoreModels.ViewModels.ReportingTreeNodeViewModel) As Info.ReportingTreeNodeInfo
        Dim oReportingTree As New Info.ReportingTreeNodeInfo
        oReportingTree.Id = reportingTreeNode.Id
        oReportingTree.Description = reportingTreeNode.Description
        oReportingTree.TabName = reportingTreeNode.TabName
        oReportingTree.Type = reportingTreeNode.Type.ToString
        oReportingTree.ParentId = reportingTreeNode.ParentId
        oReportingTree.Order = reportingTreeNode.NodeOrder
        oReportingTree.IsDistributable = reportingTreeNode.IsDistributable

        Dim filters As New List(Of Info.ReportingTreeNodeFilterInfo)
        For Each nodeFilter In reportingTreeNode.FilterValues
            filters.Add(New Info.ReportingTreeNodeFilterInfo(nodeFilter.FilterId, nodeFilter.Value))
        Next

        oReportingTree.Filters = filters
        oReportingTree.FiltersWithChilds = New List(Of List(Of Info.ReportingTreeNodeFilterInfo))

        Return oReportingTree
    End Function
#End Region

#Region "Public Methods"
    Public Function GetAllObjects(reportingTreeId As String) As List(Of Info.ReportingTreeNodeInfo)
        Dim oReportingTrees As New List(Of Info.ReportingTreeNodeInfo)
        Dim wbrGetReportingTreeNodesResponse As BICoreModels.ServiceModels.GetReportingTreeNodesResponse = reportingTreeClient.GetReportingTreeNodes(reportingTreeId)
        EventEntity = wbrGetReportingTreeNodesResponse.EventEntity

        If wbrGetReportingTreeNodesResponse.GetReportingTreeNodesResult Then
            ' Success with zero nodes returns Nothing rather than an empty list.
            If wbrGetReportingTreeNodesResponse.ReportingTreeNodes.Count > 0 Then
                For Each reportingTreeNode In wbrGetReportingTreeNodesResponse.ReportingTreeNodes
                    oReportingTrees.Add(FillObjectInfo(reportingTreeNode))
                Next
                Return oReportingTrees
            Else
                Return Nothing
            End If
        Else
            Throw New Exception(EventEntity.Errors.LastOrDefault?.Message)
        End If
    End Function
#End Region

End Class
