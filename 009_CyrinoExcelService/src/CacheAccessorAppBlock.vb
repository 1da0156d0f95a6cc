Imports System.Threading
Imports BICoreModels.BusinessEntities
Imports BICoreModels.ServiceModels
Imports Cyrino.Basics
Imports Cyrino.BusinessLogic
Imports Cyrino.Info
Imports Excel.DataLoading
Imports Microsoft.Extensions.Logging
Imports Session

''' <summary>
''' What the query service keeps between calls: the query values of the cells and the reporting
''' trees with their nodes. A value comes from one grouped query per cache key, run on the server
''' through DataAccessBL and kept until the process's cache schedule expires or a reset; the trees
''' come through the reporting tree BLs and stay until ResetCacheReportingTree. The shared instance
''' is built on first use, so the session's service manager must already supply an ILoggerFactory.
''' </summary>
Friend Class CacheAccessorAppBlock

    Public Shared ReadOnly Instance As New CacheAccessorAppBlock

    ''' <summary>
    ''' One grouped query: its value for each combination of the grouped dimensions' values.
    ''' </summary>
    Private NotInheritable Class CacheEntry
        Public ProcessID As String
        Public EnvironmentID As String
        Public CreatedOn As Date
        Public ExpiresOn As Date
        ''' <summary>
        ''' Nothing until the query has answered.
        ''' </summary>
        Public Values As Dictionary(Of String, String)
        Public Hits As Integer
        Public Failed As Boolean
        Public ReadOnly Filled As New ManualResetEventSlim(False)
    End Class

    Private ReadOnly _logger As ILogger
    Private ReadOnly _cache As New Dictionary(Of String, CacheEntry)
    Private ReadOnly _reportingTreeLock As New Object
    Private _reportingTrees As List(Of ReportingTreeInfo)
    Private _reportingTreesLoaded As Boolean
    Private ReadOnly _reportingTreeNodes As New Dictionary(Of String, List(Of ReportingTreeNodeInfo))
    Private _currentReportingTree As String = String.Empty

    Public Sub New()
        Dim loggerFactory As ILoggerFactory = SessionVariables.ServiceManager.GetService(Of ILoggerFactory)()
        _logger = loggerFactory.CreateLogger(Of CacheAccessorAppBlock)()
    End Sub

#Region "Reporting trees"

    ''' <summary>
    ''' The user's reporting trees, Nothing when the server has none.
    ''' </summary>
    Public Function GetReportingTrees() As List(Of ReportingTreeInfo)
        SyncLock _reportingTreeLock
            If Not _reportingTreesLoaded Then
                _reportingTrees = New ReportingTreeBL(SessionVariables.ServiceManager).GetAllObjects()
                _reportingTreesLoaded = True
            End If
            Return _reportingTrees
        End SyncLock
    End Function

    Public Sub SetCurrentReportingTree(reportingTree As String)
        _currentReportingTree = If(reportingTree, String.Empty)
    End Sub

    ''' <summary>
    ''' The nodes of the tree, each with its filters and those of its children; the current tree's
    ''' when no id is given.
    ''' </summary>
    Public Function GetCurrentReportingTreeNode(reportingTreeId As String) As List(Of ReportingTreeNodeInfo)
        If String.IsNullOrEmpty(reportingTreeId) Then
            reportingTreeId = _currentReportingTree
        End If
        SyncLock _reportingTreeLock
            Dim nodes As List(Of ReportingTreeNodeInfo) = Nothing
            If Not _reportingTreeNodes.TryGetValue(reportingTreeId, nodes) Then
                nodes = New ReportingTreeNodeBL(SessionVariables.ServiceManager).GetAllObjects(reportingTreeId)
                _reportingTreeNodes.Add(reportingTreeId, nodes)
            End If
            Return nodes
        End SyncLock
    End Function

    Public Sub ResetCacheReportingTree()
        SyncLock _reportingTreeLock
            _reportingTrees = Nothing
            _reportingTreesLoaded = False
            _reportingTreeNodes.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' String.Empty for a node found in none of the user's trees.
    ''' </summary>
    Public Function GetReportingTreeNodeName(reportingTreeNodeId As String) As String
        Dim node As ReportingTreeNodeInfo = FindReportingTreeNode(reportingTreeNodeId)
        Return If(node Is Nothing, String.Empty, node.Description)
    End Function

    ''' <summary>
    ''' The global parameter a reporting tree filter stands for, String.Empty when no tree of the
    ''' user has that filter.
    ''' </summary>
    Public Function GetGlobalParameter(reportingTreeFilterId As String) As String
        Dim trees As List(Of ReportingTreeInfo) = GetReportingTrees()
        If trees IsNot Nothing Then
            For Each tree As ReportingTreeInfo In trees
                Dim treeFilter As ReportingTreeFilterInfo = tree.Filters?.Find(Function(f) f.Id = reportingTreeFilterId)
                If treeFilter IsNot Nothing Then
                    Return treeFilter.GlobalParameter
                End If
            Next
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' One group of filters per node that makes up the node (itself, or its nearest children with
    ''' filters); Nothing when no node is given or found.
    ''' </summary>
    Public Function GetReportingTreeNodeFilters(reportingTreeNodeId As String) As List(Of List(Of ReportingTreeNodeFilterInfo))
        Dim node As ReportingTreeNodeInfo = FindReportingTreeNode(reportingTreeNodeId)
        Return If(node Is Nothing, Nothing, node.FiltersWithChilds)
    End Function

    ''' <summary>
    ''' Looks in the current tree first, then in each tree of the user.
    ''' </summary>
    Private Function FindReportingTreeNode(reportingTreeNodeId As String) As ReportingTreeNodeInfo
        If String.IsNullOrEmpty(reportingTreeNodeId) Then
            Return Nothing
        End If
        Dim treeIds As New List(Of String)
        If Not String.IsNullOrEmpty(_currentReportingTree) Then
            treeIds.Add(_currentReportingTree)
        End If
        Dim trees As List(Of ReportingTreeInfo) = GetReportingTrees()
        If trees IsNot Nothing Then
            treeIds.AddRange(trees.Select(Function(t) t.Id))
        End If
        For Each treeId As String In treeIds.Distinct()
            Dim node As ReportingTreeNodeInfo = GetCurrentReportingTreeNode(treeId)?.Find(Function(n) n.Id = reportingTreeNodeId)
            If node IsNot Nothing Then
                Return node
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region "Query values"

    ''' <summary>
    ''' Answers the value from the grouped query kept under fullKey (and the reporting tree node),
    ''' running that query first when it is not kept or has expired: the dimensions named in
    ''' dimensionsForGroupBy are grouped on, the others filter, so one query serves every value of
    ''' the grouped ones. False, for the value to come straight from the source, when a grouped
    ''' dimension is asked with a list, a range, a pattern or a negation, or when another call has
    ''' not filled the query within SessionVariables.CacheWaitTimeoutSeconds. A parameter the query
    ''' can't take gives its cell code as the value.
    ''' </summary>
    Public Function TryGetFromCache(loginToken As String, ByRef value As String, centralPointURL As String, fullKey As String, dimsAndValues As Dictionary(Of String, ExcelFormulaParamInfo), catInfo As CatalogInfo, envInfo As EnvironmentInfo, dimensionsForGroupBy As String, measureToOperateOn As String, operation As String, sqlRestrictions As String, fullQueryResultKey As String, reportingTreeNode As String, reportingConditions As List(Of Dictionary(Of String, ExcelFormulaParamInfo))) As Boolean
        Dim groupBy As New List(Of String)
        Dim groupValues As New List(Of String)
        Dim filters As New Dictionary(Of String, ExcelFormulaParamInfo)
        For Each pair As KeyValuePair(Of String, ExcelFormulaParamInfo) In dimsAndValues
            ' "*" and "[*:*]" filter nothing and are in no key, as in QryService.BuildKeys.
            If pair.Value.ParamValue <> "*" AndAlso pair.Value.ParamValue <> "[*:*]" AndAlso LibraryFunctions.StringFunctions.InStrArray(dimensionsForGroupBy.ToLower, pair.Key.ToLower) Then
                If Not IsSingleValue(pair.Value) Then
                    Return False
                End If
                groupBy.Add(pair.Key)
                groupValues.Add(RowValue(pair.Value.ParamValue))
            Else
                filters.Add(pair.Key, pair.Value)
            End If
        Next

        ' The node is not in fullKey when its tree is simple, so it is added here.
        Dim cacheKey As String = fullKey & "|" & reportingTreeNode
        Dim entry As CacheEntry = Nothing
        Dim mustFill As Boolean = False
        SyncLock _cache
            If Not _cache.TryGetValue(cacheKey, entry) OrElse entry.Failed OrElse entry.ExpiresOn <= Now Then
                entry = New CacheEntry With {.ProcessID = catInfo.CatalogProcess.ProcessID, .EnvironmentID = envInfo.EnvironmentID, .CreatedOn = Now}
                ' A process without a cache schedule keeps its values until a reset.
                entry.ExpiresOn = catInfo.CatalogProcess.CacheDetails.ExpirationDate(entry.CreatedOn)
                If entry.ExpiresOn = Date.MinValue Then
                    entry.ExpiresOn = Date.MaxValue
                End If
                _cache(cacheKey) = entry
                mustFill = True
            End If
        End SyncLock

        If mustFill Then
            Try
                Dim model As QueryAggregateModel = New DataLoadingService().GetQueryAggregateModel(envInfo.EnvironmentID, catInfo, filters, {measureToOperateOn}, {operation}, -1, False, Nothing, Nothing, groupBy.ToArray(), reportingConditions)
                QryService.LogQAM(model, False, _logger)
                ' Each row holds the grouped values in order, then the value.
                Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each row As List(Of String) In Execute(model)
                    values(String.Join(vbNullChar, row.Take(groupBy.Count).Select(AddressOf RowValue))) = row(groupBy.Count)
                Next
                entry.Values = values
            Catch ex As DataLoadingException
                Forget(cacheKey, entry)
                value = ex.ExcelMessage
                Return True
            Catch
                Forget(cacheKey, entry)
                Throw
            Finally
                entry.Filled.Set()
            End Try
        ElseIf Not entry.Filled.Wait(TimeSpan.FromSeconds(SessionVariables.CacheWaitTimeoutSeconds)) OrElse entry.Failed Then
            Return False
        Else
            Interlocked.Increment(entry.Hits)
        End If

        If Not entry.Values.TryGetValue(String.Join(vbNullChar, groupValues), value) OrElse value Is Nothing Then
            value = NoRowValue(operation)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs the query for this one value, every dimension filtering, and keeps nothing.
    ''' </summary>
    Public Function TryGetValueDirectlyFromSource(loginToken As String, ByRef value As String, centralPointURL As String, dimsAndValues As Dictionary(Of String, ExcelFormulaParamInfo), catInfo As CatalogInfo, envInfo As EnvironmentInfo, dimensionsForGroupBy As String, measureToOperateOn As String, operation As String, reportingConditions As List(Of Dictionary(Of String, ExcelFormulaParamInfo))) As Boolean
        Dim model As QueryAggregateModel
        Try
            model = New DataLoadingService().GetQueryAggregateModel(envInfo.EnvironmentID, catInfo, dimsAndValues, {measureToOperateOn}, {operation}, -1, False, Nothing, Nothing, Nothing, reportingConditions)
        Catch ex As DataLoadingException
            value = ex.ExcelMessage
            Return True
        End Try
        QryService.LogQAM(model, True, _logger)
        Dim rows As List(Of List(Of String)) = Execute(model)
        value = If(rows.Count > 0, rows(0)(0), Nothing)
        If value Is Nothing Then
            value = NoRowValue(operation)
        End If
        Return True
    End Function

    ''' <summary>
    ''' The measure's values joined with commas, a missing value as the blank marker. ordering
    ''' follows the list settings: 1 ascending, -1 descending, 0 as the source gives them.
    ''' </summary>
    Public Function TryGetListDirectlyFromSource(ByRef value As String, dimsAndValues As Dictionary(Of String, ExcelFormulaParamInfo), catInfo As CatalogInfo, envInfo As EnvironmentInfo, measureToOperateOn As String, operation As String, sqlRestrictions As String, fullQueryResultKey As String, ordering As Integer, distinct As Boolean, reportingTreeNode As String, reportingConditions As List(Of Dictionary(Of String, ExcelFormulaParamInfo))) As Boolean
        Dim orderByField As String = Nothing
        Dim orderByAD As String = Nothing
        If ordering <> 0 Then
            orderByField = measureToOperateOn
            orderByAD = If(ordering > 0, "asc", "desc")
        End If
        Dim model As QueryAggregateModel
        Try
            model = New DataLoadingService().GetQueryAggregateModel(envInfo.EnvironmentID, catInfo, dimsAndValues, {measureToOperateOn}, New String() {Nothing}, -1, distinct, orderByField, orderByAD, Nothing, reportingConditions)
        Catch ex As DataLoadingException
            value = ex.ExcelMessage
            Return True
        End Try
        QryService.LogQAM(model, True, _logger)
        value = String.Join(",", Execute(model).Select(Function(row) RowValue(row(0))))
        Return True
    End Function

    ''' <summary>
    ''' One row per kept query.
    ''' </summary>
    Public Function GetCacheInfo() As DataTable
        Dim table As New DataTable("CacheInfo")
        table.Columns.Add("Key", GetType(String))
        table.Columns.Add("ProcessID", GetType(String))
        table.Columns.Add("EnvironmentID", GetType(String))
        table.Columns.Add("Values", GetType(Integer))
        table.Columns.Add("Hits", GetType(Integer))
        table.Columns.Add("CreatedOn", GetType(Date))
        table.Columns.Add("ExpiresOn", GetType(Date))
        SyncLock _cache
            For Each pair As KeyValuePair(Of String, CacheEntry) In _cache
                ' A query still running has no values yet.
                If pair.Value.Values IsNot Nothing Then
                    table.Rows.Add(pair.Key, pair.Value.ProcessID, pair.Value.EnvironmentID, pair.Value.Values.Count, pair.Value.Hits, pair.Value.CreatedOn, pair.Value.ExpiresOn)
                End If
            Next
        End SyncLock
        Return table
    End Function

    Public Function ResetCache() As Boolean
        SyncLock _cache
            _cache.Clear()
        End SyncLock
        Return True
    End Function

    Public Function ResetCache(catalogProcessID As String, environmentKey As String) As Boolean
        Return RemoveEntries(Function(entry) SameId(entry.ProcessID, catalogProcessID) AndAlso SameId(entry.EnvironmentID, environmentKey))
    End Function

    Public Function ResetCacheAllCatalogs(environmentKey As String) As Boolean
        Return RemoveEntries(Function(entry) SameId(entry.EnvironmentID, environmentKey))
    End Function

    Public Function ResetCacheAllEnvironments(catalogProcessID As String) As Boolean
        Return RemoveEntries(Function(entry) SameId(entry.ProcessID, catalogProcessID))
    End Function

    Private Function RemoveEntries(match As Func(Of CacheEntry, Boolean)) As Boolean
        SyncLock _cache
            For Each key As String In _cache.Where(Function(pair) match(pair.Value)).Select(Function(pair) pair.Key).ToList()
                _cache.Remove(key)
            Next
        End SyncLock
        Return True
    End Function

    Private Shared Function SameId(id As String, other As String) As Boolean
        Return String.Equals(id, other, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' A failed query is not kept; the calls waiting on it go straight to the source.
    ''' </summary>
    Private Sub Forget(cacheKey As String, entry As CacheEntry)
        SyncLock _cache
            entry.Failed = True
            Dim kept As CacheEntry = Nothing
            If _cache.TryGetValue(cacheKey, kept) AndAlso kept Is entry Then
                _cache.Remove(cacheKey)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Every row of the query's result; a refused query throws with the server's message.
    ''' </summary>
    Private Shared Function Execute(model As QueryAggregateModel) As List(Of List(Of String))
        Dim response As ExcelQueryInitializeResponse = New DataAccessBL(SessionVariables.ServiceManager).ExecuteQueryAggregateModelQuery(model)
        If Not response.ExcelQueryInitializeResult Then
            Throw New Exception(response.ErrorMessage)
        End If
        Return response.Data.Data
    End Function

    ''' <summary>
    ''' A value that a row can hold as it is: not negated, not a list, range, pattern or null marker.
    ''' </summary>
    Private Shared Function IsSingleValue(param As ExcelFormulaParamInfo) As Boolean
        Dim paramValue As String = param.ParamValue
        If param.ParamNotOperatorIncluded OrElse paramValue.Contains(",") Then
            Return False
        End If
        If String.Equals(paramValue, Constants.BlankIndicator, StringComparison.OrdinalIgnoreCase) Then
            Return True
        End If
        Return Not (paramValue.Contains("*") OrElse paramValue.Contains("?") OrElse (paramValue.StartsWith("[") AndAlso paramValue.EndsWith("]") AndAlso paramValue.Contains(":")))
    End Function

    ''' <summary>
    ''' An empty value stands as the blank marker, as a formula asks for it.
    ''' </summary>
    Private Shared Function RowValue(text As String) As String
        Return If(String.IsNullOrEmpty(text), Constants.BlankIndicator, text)
    End Function

    ''' <summary>
    ''' What an aggregate over no rows gives: a count is 0, the others have no value.
    ''' </summary>
    Private Shared Function NoRowValue(operation As String) As String
        Select Case operation.ToLower
            Case "count", "countdistinct"
                Return "0"
            Case Else
                Return String.Empty
        End Select
    End Function

#End Region

End Class
