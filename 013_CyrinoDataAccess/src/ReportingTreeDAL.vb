''' <summary>
''' Fetches every reporting tree from the reporting-tree service client and converts each returned
''' view model into an Info.ReportingTreeInfo, including its filters. GetAllObjects stores the
''' response's EventEntity on the base class before checking the result flag, so callers can inspect
''' it after either outcome.
''' </summary>
Public Class ReportingTreeDAL
    Inherits BaseDAL

#Region "Constructors"
    Public Sub New(serviceManager As Dratalia.Interfaces.IServiceManager)
        MyBase.New(serviceManager)
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Copies Id and Description and builds a fresh filter list holding one ReportingTreeFilterInfo
    ''' per source filter, with its Id and GlobalParameter; a tree without filters gets an empty
    ''' list, not Nothing.
    ''' </summary>
    Private Function FillObjectInfo(reportingTree As BICoreModels.ViewModels.ReportingTreeViewModel) As Info.ReportingTreeInfo
        Dim oReportingTree As New Info.ReportingTreeInfo()

        oReportingTree.Id = reportingTree.Id
        oReportingTree.Description = reportingTree.Description
        oReportingTree.Filters = New List(Of Info.ReportingTreeFilterInfo)

        For Each treeFilter In reportingTree.Filters
            oReportingTree.Filters.Add(New Info.ReportingTreeFilterInfo(treeFilter.Id, treeFilter.GlobalParameter))
        Next

        Return oReportingTree
    End Function
#End Region

#Region "Public Methods"
    Public Function GetAllObjects() As List(Of Info.ReportingTreeInfo)
        Dim oReportingTrees As New List(Of Info.ReportingTreeInfo)
        Dim wbrGetAllReportingTreesResponse As BICoreModels.ServiceModels.GetAllReportingTreesResponse = reportingTreeClient.GetAllReportingTrees()
        EventEntity = wbrGetAllReportingTreesResponse.EventEntity

        If wbrGetAllReportingTreesResponse.GetAllReportingTreesResult Then
            If wbrGetAllReportingTreesResponse.ReportingTreeList.Count > 0 Then
                For Each reportingTree In wbrGetAllReportingTreesResponse.ReportingTreeList
                    oReportingTrees.Add(FillObjectInfo(reportingTree))
                Next
                Return oReportingTrees
            Else
                ' A successful call that returns no trees gives Nothing rather than an empty list,
                ' so callers must check for Nothing.
                Return Nothing
            End If
        Else
            ' The message comes from the last recorded error; with an empty error list the
            ' null-conditional yields Nothing as the message.
            Throw New Exception(EventEntity.Errors.LastOrDefault?.Message)
        End If
    End Function
#End Region

End Class
