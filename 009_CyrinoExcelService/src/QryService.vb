' Answers formula-style value requests against a catalog process and environment, and turns each
' failure into a short error code that starts with "#". Query checks the login token, loads the
' central point, resolves the environment and catalog, and hands off to TryGetValue. TryGetValue
' validates the measure, dimensions, operation and user security, and folds in an optional
' reporting-tree node. It then reads the result from the cache, or straight from the source for
' "list" and for cache misses. Helpers build the dimension dictionary, the cache keys and the
' reporting-tree WHERE clause, and other members forward reset and lookup calls to the shared app
' blocks.
Imports Cyrino.BusinessLogic
Imports Cyrino.Info
Imports System.Data.SqlClient
Imports Cyrino.Basics
Imports Cyrino.Info.Helper
Imports BICoreModels.BusinessEntities
Imports System.Text
Imports Microsoft.Extensions.Logging
Imports BICoreModels
Imports Dratalia

Public Class QryService

    ''' <summary>
    ''' Comes from the session's service manager in the constructor and serves as the sink for every
    ''' error logged by the instance methods.
    ''' </summary>
    Private ReadOnly _logger As ILogger
    ''' <summary>
    ''' Query clears this and the environment field below on each call, and TryGetCatalog and
    ''' TryGetEnvironment fill them by reference before they reach TryGetValue.
    ''' </summary>
    Private _catInfo As CatalogInfo = Nothing
    Private _envInfo As EnvironmentInfo = Nothing
    ''' <summary>
    ''' BuildDimensionsAndValuesDictionary replaces this with a new dictionary on each call and
    ''' returns that same object.
    ''' </summary>
    Private _dimsAndVals As New Dictionary(Of String, ExcelFormulaParamInfo)()

    Sub New()
        ' Resolves the logger factory from the session's service manager, so a session must exist
        ' before a QryService is created.
        Dim loggerFactory As ILoggerFactory = Session.SessionVariables.ServiceManager.GetService(Of ILoggerFactory)()
        _logger = loggerFactory.CreateLogger(Of QryService)()
    End Sub
    ''' <summary>
    ''' Builds one multi-line text and logs it at information level. The text holds a header
    ''' (process, environment, tracking id, and whether the call is a direct calculation or a cache
    ''' build), then lines for Top, Distinct, fields, group-by and order-by, and finally the filter
    ''' tree when a root filter group is present.
    ''' </summary>
    Public Shared Sub LogQAM(ByVal qam As QueryAggregateModel, ByVal directCalculation As Boolean, logger As ILogger)
        Dim log As String = $"Querying process '{qam.ProcessId}' in env '{qam.EnvId}' with tracking id '{qam.LoggingTrackingId}' "
        If directCalculation Then
            log &= "as direct calculation"
        Else
            log &= "to build cache"
        End If
        log &= Environment.NewLine
        log &= $"Top: {qam.Top}{Environment.NewLine}Distinct: {qam.Distinct}{Environment.NewLine}"
        log &= $"Fields: {String.Join(", ", qam.Fields.Select(Function(x) GetFieldString(x)))}{Environment.NewLine}"
        log &= $"Group by: {String.Join(", ", qam.GroupBy)}{Environment.NewLine}"
        log &= $"Order by: {String.Join(", ", qam.OrderBy.Select(Function(x) $"{x.FieldKeyInScript} {x.AscendingOrDescending}"))}{Environment.NewLine}"
        If qam.RootFilterGroup IsNot Nothing Then
            log &= $"Filters: {Environment.NewLine}{GetFilterOrGroupString(qam.RootFilterGroup, "")}{Environment.NewLine}"
        End If
        logger.LogInformation(log)
    End Sub
    ''' <summary>
    ''' Renders a filter tree recursively and adds one tab of indent per level, so a group holding a
    ''' nested group prints its children one level deeper than itself.
    ''' </summary>
    Private Shared Function GetFilterOrGroupString(ByVal filter As QueryFilterModel, ByVal indent As String) As String
        indent &= vbTab
        If filter.Type = BICoreModels.QueryFilterType.Group Then
            ' A group whose children are all plain filters prints on a single line, joined by the
            ' group type, such as a tab then "a Eq [1] And b Gt [2]". All is true for an empty
            ' child list, so an empty group prints only its indent and a line break.
            If filter.Children.All(Function(x) x.Type = BICoreModels.QueryFilterType.Filter) Then
                Return $"{indent}{String.Join($" {filter.GroupType} ", filter.Children.Select(Function(x) GetFilterString(x, "", "")))}{Environment.NewLine}"
            Else
                ' A mixed group prints its group type on its own line and then each child through
                ' a recursive call, which indents that child one tab further.
                Dim sb1 As String = $"{indent}{filter.GroupType}{Environment.NewLine}"
                For Each child As QueryFilterModel In filter.Children
                    sb1 &= GetFilterOrGroupString(child, indent)
                Next
                Return sb1
            End If
        ElseIf filter.Type = BICoreModels.QueryFilterType.Filter Then
            Return GetFilterString(filter, indent, Environment.NewLine)
        End If
        ' Reached only for node types that are neither Group nor Filter.
        Return "UNKNOWN"
    End Function

    ''' <summary>
    ''' Formats one filter as the field key and the operator, followed by the values in brackets.
    ''' Called with empty indent and newline for filters inlined on a group's line, and with both
    ''' set for a filter that stands alone.
    ''' </summary>
    Private Shared Function GetFilterString(ByVal filter As QueryFilterModel, ByVal indent As String, ByVal newLine As String) As String
        Dim sb_with_value As String = ""

        ' With no values, or a null values list, the bracket part is left out, which leaves just
        ' the field key and the operator.
        If filter.Values IsNot Nothing AndAlso filter.Values.Count > 0 Then
            sb_with_value = $" [{String.Join(", ", filter.Values)}]"
        End If
        Return $"{indent}{filter.FieldKeyInScript} {filter.Operator}{sb_with_value}{newLine}"
    End Function

    Private Shared Function GetFieldString(ByVal field As QueryFieldModel) As String
        If field.Aggregation Is Nothing Then
            Return field.FieldKeyInScript
        Else
            ' A field with an aggregation prints as key, aggregator and "DISTINCT". When the
            ' aggregation is not distinct, the text ends in a trailing space instead.
            Return $"{field.FieldKeyInScript} {field.Aggregation.Aggregator} {If(field.Aggregation.IsDistinct, "DISTINCT", "")}"
        End If
    End Function

    ''' <summary>
    ''' Passes straight through to the central point app block, which fills errorMessage by
    ''' reference.
    ''' </summary>
    Public Function InitializeLogin(ByVal loginToken As String, ByVal userId As String, ByRef errorMessage As String) As Boolean
        Return CentralPointAppBlock.Instance.InitializeLogin(loginToken, userId, errorMessage)
    End Function

    Public Function GetCentralPointKeySilent(ByVal centralPointURL As String, ByVal domain As String, ByVal username As String, ByVal password As String, ByVal loginToken As String, ByRef errorMessage As String, ByVal productID As String) As Boolean
        Return CentralPointAppBlock.Instance.GetCentralPointKeySilent(centralPointURL, domain, username, password, loginToken, errorMessage, productID)
    End Function


    Public Function SetEnvironmentDataSourceProfile(ByVal loginToken As String, ByVal envId As String, ByVal dataSourceId As String, ByVal profile As BICoreModels.Interfaces.IProfile, ByRef errorMessage As String) As Boolean
        Return CentralPointAppBlock.Instance.SetEnvironmentDataSourceProfile(loginToken, envId, dataSourceId, profile, errorMessage)
    End Function

    Public Function ConnectionValid() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' The returned string is either the computed value or an error code. The code is "#Process!"
    ''' or "#Environment!" when a lookup fails, "#Error!" followed by a message on an invalid token
    ''' or an exception, any code TryGetValue sets, or an empty string when TryGetValue returns
    ''' False.
    ''' </summary>
    Public Function Query(ByRef dataRetrievalReturnMessage As String, ByRef centralPointURL As String, ByVal loginToken As String, ByRef catalogProcessId As String, ByRef environmentId As String, ByRef dimensionsForGroupBy As String, ByRef measureToOperateOn As String, ByRef operation As String, ByRef dimensionList As String, ByRef optionalOrderingSettingForList As Integer, ByRef optionalDistinctSettingForList As Boolean, ByRef dimensionsValue As String, ByRef forceRefresh As Boolean) As String
        Dim returnval As String = String.Empty
        Dim userId As String = String.Empty
        _catInfo = Nothing
        _envInfo = Nothing


        Try
            ' Validating the token yields the userId that all later security checks run against.
            ' The central point must be loaded before the environment and catalog can be looked
            ' up.
            If CentralPointAppBlock.Instance.IsValidLoginTokenAndGetUsername(loginToken, userId) Then
                CentralPointAppBlock.Instance.LoadCentralPoint(centralPointURL, loginToken, environmentId, userId)
                If CentralPointAppBlock.Instance.TryGetEnvironment(centralPointURL, environmentId, _envInfo) Then
                    If CentralPointAppBlock.Instance.TryGetCatalog(catalogProcessId, _catInfo, environmentId) Then
                        Try
                            ' TryGetValue reports validation problems by setting returnval to a
                            ' "#" code and returning True, so those codes reach the caller through
                            ' the Return below.
                            If Me.TryGetValue(returnval, dataRetrievalReturnMessage, userId, centralPointURL, loginToken, _catInfo, _envInfo, dimensionsForGroupBy, measureToOperateOn, operation, dimensionList, optionalOrderingSettingForList, optionalDistinctSettingForList, dimensionsValue, forceRefresh) Then
                                Return returnval
                            Else
                                Return String.Empty
                            End If
                        Catch ex As Exception
                            _logger.LogError(ex, "Error in Query")
                            ' The inner handler catches errors from value retrieval, and the outer
                            ' one catches errors from the login and lookup steps. Both log the
                            ' error and return its message behind "#Error!".
                            Return "#Error!" & ex.Message
                        End Try
                    Else
                        Return "#Process!"
                    End If
                Else
                    Return "#Environment!"
                End If
            Else
                _logger.LogError("Error in Query: invalid login token")
                Return "#Error!invalid login token"
            End If
        Catch ex As Exception
            _logger.LogError(ex, "Error in Query")
            Return "#Error!" & ex.Message
        End Try
    End Function

    Public Function GetReportingTrees() As List(Of ReportingTreeInfo)
        Return CacheAccessorAppBlock.Instance.GetReportingTrees()
    End Function

    Public Function SetReportingTree(ByRef reportingTree As String)
        CacheAccessorAppBlock.Instance.SetCurrentReportingTree(reportingTree)

    End Function

    Public Function GetCurrentReportingTreeNode(ByRef reportingTreeId As String) As List(Of ReportingTreeNodeInfo)
        Return CacheAccessorAppBlock.Instance.GetCurrentReportingTreeNode(reportingTreeId)
    End Function

    Public Sub ResetCacheReportingTree()
        CacheAccessorAppBlock.Instance.ResetCacheReportingTree()
    End Sub

    ''' <summary>
    ''' Treats "-1" as a wildcard. Both set to "-1" clears the whole cache, "-1" for the catalog
    ''' clears every catalog in that environment, and "-1" for the environment clears that catalog
    ''' in every environment. The central point is cleared in every case before the cache.
    ''' </summary>
    Public Function ResetCache(ByVal catalogProcessID As String, ByVal environmentKey As String, ByRef errorMessage As String) As Boolean
        Try

            'Clear Central Point and Connexion when ResetCache
            CentralPointAppBlock.Instance.ClearCentralPoint()
            'Remove CacheAccessorAppBlock as central point is now part of it
            If catalogProcessID = "-1" And environmentKey = "-1" Then
                Return CacheAccessorAppBlock.Instance.ResetCache()
            ElseIf catalogProcessID = "-1" Then
                Return CacheAccessorAppBlock.Instance.ResetCacheAllCatalogs(environmentKey)
            ElseIf environmentKey = "-1" Then
                Return CacheAccessorAppBlock.Instance.ResetCacheAllEnvironments(catalogProcessID)
            Else
                Return CacheAccessorAppBlock.Instance.ResetCache(catalogProcessID, environmentKey)
            End If

        Catch ex As Exception
            ' On failure, errorMessage is filled from the shared resource text with the method
            ' name and exception message, and False is returned.
            errorMessage = SharedResources.SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", , , False, "ResetCache; " & ex.Message, )
            _logger.LogError(ex, "Error in ResetCache")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same effect as ResetCache("-1", "-1"): clears the central point and then the whole cache.
    ''' </summary>
    Public Function ResetCacheAll(ByRef errorMessage As String) As Boolean
        Try

            'Clear Central Point and Connexion when ResetCache
            CentralPointAppBlock.Instance.ClearCentralPoint()
            'Remove CacheAccessorAppBlock as central point is now part of it
            Return CacheAccessorAppBlock.Instance.ResetCache()

        Catch ex As Exception
            errorMessage = SharedResources.SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", , , False, "ResetCacheAll; " & ex.Message, )
            _logger.LogError(ex, "Error in ResetCacheAll")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears cached security data for one user through the security app block, and returns False
    ''' with errorMessage set if that throws.
    ''' </summary>
    Public Function ResetSecurityCache(ByVal userId As String, ByRef errorMessage As String) As Boolean
        Try


            Return SecurityAppBlock.Instance.ResetSecurityCache(userId)

        Catch ex As Exception
            errorMessage = SharedResources.SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", , , False, "ResetSecurityCache; " & ex.Message, )
            _logger.LogError(ex, "Error in ResetSecurityCache")
            Return False
        End Try
    End Function


    Public Function ResetSecurityCacheAll(ByRef errorMessage As String) As Boolean
        Try
            Return SecurityAppBlock.Instance.ResetSecurityCache()

        Catch ex As Exception
            errorMessage = SharedResources.SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", , , False, "ResetSecurityCacheAll; " & ex.Message, )
            _logger.LogError(ex, "Error in ResetSecurityCacheAll")
            Return False
        End Try
    End Function


    Public Function GetReportingTreeNodeName(ByVal reportingTreeNodeId As String) As String
        Return CacheAccessorAppBlock.Instance.GetReportingTreeNodeName(reportingTreeNodeId)

    End Function

    ''' <summary>
    ''' return the Portal parameterlinked to a reporting tree node(the filter label is used)
    ''' </summary>
    ''' <param name="reportingTreeNodeId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetGlobalParameter(ByVal reportingTreeNodeId As String) As String
        Return CacheAccessorAppBlock.Instance.GetGlobalParameter(reportingTreeNodeId)
    End Function

    ''' <summary>
    ''' Turns a reporting-tree value into query-filter syntax. For example, "a;b;c" becomes "a,b,c",
    ''' and "!x" becomes the not-operator symbol followed by "x".
    ''' </summary>
    Public Function ConvertReportingTreeFilterValue(ByVal value As String) As String
        'we replace the semicolomn used by reporting tree to create a filter of several values to a comma for query filter usage
        value = value.Replace(";", ",")

        If value.StartsWith("!") Then
            value = Constants.NotLogicalOperatorSymbol & value.Substring(1)

        End If
        Return value

    End Function

    ''' <summary>
    ''' Turns each filter group of a reporting-tree node into a dimension dictionary and returns one
    ''' dictionary per group. Returns Nothing when the node has no filter groups, and leaves
    ''' hasComplexTree untouched in that case.
    ''' </summary>
    Public Function GetReportingConditions(ByVal catInfo As CatalogInfo, ByVal reportingTreeNode As String, ByRef hasComplexTree As Boolean) As List(Of Dictionary(Of String, ExcelFormulaParamInfo))
        Dim oCol As ColumnInfo = Nothing
        Dim listOfReportingTreeNodeFiltersListOfList As List(Of List(Of ReportingTreeNodeFilterInfo)) = CacheAccessorAppBlock.Instance.GetReportingTreeNodeFilters(reportingTreeNode)
        If listOfReportingTreeNodeFiltersListOfList IsNot Nothing Then
            ' The tree counts as simple only when it has exactly one group and no value uses "*",
            ' ";", "?" or a leading "!". Otherwise the caller also builds a SQL WHERE clause for
            ' the node.
            If (listOfReportingTreeNodeFiltersListOfList.Count = 1) And Not IsLikeOrLikeOrWildOrExcludeOperatorInReportingTree(listOfReportingTreeNodeFiltersListOfList) Then
                hasComplexTree = False
            Else
                hasComplexTree = True
            End If

            Dim listOfdims As New List(Of Dictionary(Of String, ExcelFormulaParamInfo))

            For Each listOfReportingTreeNodeFilters As List(Of ReportingTreeNodeFilterInfo) In listOfReportingTreeNodeFiltersListOfList
                Dim listOfDimsInFilter As New List(Of String)
                Dim listOfValsInFilter As New List(Of String)
                For Each filtre As ReportingTreeNodeFilterInfo In listOfReportingTreeNodeFilters
                    ' Maps the filter's id to its global parameter name and then to a catalog
                    ' column. Filters whose column is not found add nothing, so the dimension and
                    ' value lists stay paired by position.
                    Dim parameterName As String = CacheAccessorAppBlock.Instance.GetGlobalParameter(filtre.Id)
                    catInfo.CatalogParameters.TryGetValue(parameterName, oCol)
                    If oCol IsNot Nothing Then
                        listOfDimsInFilter.Add(oCol.ColumnFullName_SourceAndField)
                        Dim filtreValue As String = Me.ConvertReportingTreeFilterValue(filtre.Value)
                        listOfValsInFilter.Add(filtreValue)
                    End If
                Next
                Dim listOfDimsInFilterArray As String() = listOfDimsInFilter.ToArray()
                Dim listOfValsInFilterArray As String() = listOfValsInFilter.ToArray()
                ' The keys are the columns' full source-and-field names and the values are the
                ' converted filter values. Each call returns a new dictionary, so earlier groups'
                ' dictionaries are not overwritten.
                Dim dimsAndVals As Dictionary(Of String, ExcelFormulaParamInfo) = Me.BuildDimensionsAndValuesDictionary(listOfDimsInFilterArray, listOfValsInFilterArray)
                listOfdims.Add(dimsAndVals)
            Next

            Return listOfdims
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Returns True with value set either to the result or to a "#" error code. Checks run in
    ''' order: catalog and environment, measure, parameter count, process access, reporting-tree
    ''' marker, measure access, each dimension, and operation. A later check runs only if every
    ''' earlier one passed.
    ''' </summary>
    Private Function TryGetValue(ByRef value As String, ByRef dataRetrievalReturnMessage As String, ByRef userId As String, ByRef centralPointURL As String, ByVal loginToken As String, ByRef catInfo As CatalogInfo, ByRef envInfo As EnvironmentInfo, ByRef dimensionsForGroupBy As String, ByRef measureToOperateOn As String, ByRef operation As String, ByRef dimensionList As String, ByRef optionalOrderingSettingForList As Integer, ByRef optionalDistinctSettingForList As Boolean, ByRef dimensionsValue As String, ByRef forceRefresh As Boolean) As Boolean
        Dim sqlRestrictions As String
        Dim reportingTreeNode As String = ""
        Dim dimsAsArray As String() = Nothing
        Dim dimsValuesAsArray As String() = Nothing
        Dim dimsAndValuesDic As Dictionary(Of String, ExcelFormulaParamInfo)
        Dim fullKey As String = String.Empty
        Dim fullQueryResultKey As String = String.Empty
        Dim oColDimension As ColumnInfo = Nothing
        Dim oColParameterSecurityProcess As ColumnInfo = Nothing
        Dim oColMeasure As ColumnInfo = Nothing
        Dim reportingTreeNodeWhere As String = String.Empty
        Try


            'manage all the errors

            If catInfo Is Nothing Then
                ' Validation failures return True on purpose, so Query hands the error code back
                ' as if it were the value.
                value = "#Process!"
                Return True
            End If

            If envInfo Is Nothing Then
                value = "#Environment!"
                Return True
            End If

            ' The measure lookup is case-insensitive because process column keys are matched in
            ' lower case.
            catInfo.CatalogProcess.ProcessColumnsDic.TryGetValue(measureToOperateOn.ToLower, oColMeasure)

            If oColMeasure Is Nothing Then
                value = "#Field!"
                Return True
            End If

            If Not String.IsNullOrEmpty(dimensionList) Then
                ' The dimension list is comma separated, for example "region,product" gives
                ' {"region","product"}.
                dimsAsArray = dimensionList.Split(","c)
                Dim nbDimension As Integer = dimsAsArray.Length
                'nbDimension = 0 > with the new formula there is always at least ONE dimension 
            End If

            If Not String.IsNullOrEmpty(Trim(dimensionsValue)) Then

                ' Values are separated by the three-character sequence "!@!", so "A!@!B" gives
                ' {"A","B"}, and empty values are kept so each stays paired with its dimension by
                ' position for the count checked below.
                dimsValuesAsArray = dimensionsValue.Split(New String() {"!@!"}, StringSplitOptions.None)


                ' Every dimension needs exactly one value. For example, "region,product" with
                ' "North" alone gives "#Parameters!".
                If dimsAsArray.Count <> dimsValuesAsArray.Count Then
                    value = "#Parameters!"
                    Return True
                End If
            End If


            'Handle Security to Process
            If Not SecurityAppBlock.Instance.IsProcessAvailableToUser(userId, catInfo.CatalogProcess.ProcessID) Then
                value = "#Authorization!Process"
                Return True
            End If

            Dim reportingConditions As List(Of Dictionary(Of String, ExcelFormulaParamInfo)) = Nothing
            '>>>----------------RERortingTree Capabilities-----------------------------<<<<<
            'cheking if a reporting tree is used (with wildcard str " %ReportingTreeNode% " ) if yes, a reporting condition Dictionary is been set 
            If dimsAsArray IsNot Nothing AndAlso dimsAsArray.Last = "%ReportingTreeNode%" Then
                ' The marker "%ReportingTreeNode%" must be the last dimension, and its paired last
                ' value is the node id.
                reportingTreeNode = dimsValuesAsArray.Last().Trim

                If dimsAsArray.Length = 1 Then
                    dimensionList = String.Empty
                    dimensionsValue = String.Empty
                Else
                    ' Cuts the marker from both strings. For example,
                    ' "region,product,%ReportingTreeNode%" with "North!@!Bikes!@!12" becomes
                    ' "region,product" with "North!@!Bikes", and the node is "12".
                    dimensionList = dimensionList.Substring(0, dimensionList.LastIndexOf(","c))
                    ' This cut removes exactly the trailing reporting-tree node value.
                    dimensionsValue = dimensionsValue.Substring(0, dimensionsValue.LastIndexOf("!@!"))
                End If

                'it permits to know in the GetReportingConditions Function if the recursivity has been broken
                Dim hasComplexTree As Boolean = True
                ' hasComplexTree starts as True, so a node with no filters still leads to a
                ' WHERE-clause build, and that build returns an empty string.
                reportingConditions = GetReportingConditions(catInfo, reportingTreeNode, hasComplexTree)
                If hasComplexTree Then
                    reportingTreeNodeWhere = GetReportingTreeNodeWhereClause(reportingTreeNode, catInfo, envInfo)
                End If

                ' When the marker was the only dimension, both strings are now empty, so the
                ' dimension split gives an empty array, not Nothing. The dictionary built later is then empty.
                dimsAsArray = dimensionList.Split(",".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                ' Re-splits the shortened strings so that the dimension checks and the dictionary
                ' see only the real dimensions.
                dimsValuesAsArray = dimensionsValue.Split(New String() {"!@!"}, StringSplitOptions.None)
            End If

            'Handle Security to Field
            If Not SecurityAppBlock.Instance.IsFieldAvailableToUser(userId, catInfo.CatalogProcess.ProcessID, oColMeasure.ColumnVisibleLevel) Then
                value = "#Authorization!Field"
                Return True
            End If

            If dimsAsArray IsNot Nothing Then
                For Each dimension As String In dimsAsArray
                    If Not String.IsNullOrEmpty(dimension) Then
                        'get  rid of possible ! operator in the first character of the dimension 
                        If dimension.IndexOf(Constants.NotLogicalOperatorSymbol) = 0 Then
                            ' Checks and looks up the dimension without its leading not-operator
                            ' symbol, while the negation itself is kept later by
                            ' BuildDimensionsAndValuesDictionary.
                            dimension = dimension.Substring(1)
                        End If

                        ' A dimension must be a published catalog dimension ("#Dimension!"
                        ' otherwise). Its full source-and-field name must also be a process column
                        ' ("#Dimension2!" otherwise) whose visible level the user may see. A
                        ' published entry that is Nothing is skipped.
                        If catInfo.CatalogPublishedDimensionColumnsDic.TryGetValue(dimension.ToLower, oColDimension) Then
                            If oColDimension Is Nothing Then
                                Continue For
                            End If

                            catInfo.CatalogProcess.ProcessColumnsDic.TryGetValue(oColDimension.ColumnFullName_SourceAndField.ToLower, oColParameterSecurityProcess)
                            If oColParameterSecurityProcess IsNot Nothing Then
                                'Handle Securty to Dimension
                                If Not SecurityAppBlock.Instance.IsFieldAvailableToUser(userId, catInfo.CatalogProcess.ProcessID, oColParameterSecurityProcess.ColumnVisibleLevel) Then
                                    value = "#Authorization!Dimension"
                                    Return True
                                End If
                            Else
                                value = "#Dimension2!"
                                Return True
                            End If
                        Else
                            value = "#Dimension!"
                            Return True
                        End If
                    End If
                Next
            End If

            ' The user's row restrictions on the process come first, and the reporting-tree clause
            ' is joined to them with " and ". These restrictions also end both cache keys, so
            ' users with different restrictions never share a cached value.
            sqlRestrictions = SecurityAppBlock.Instance.GetSQLRestrictionsOfUserToProcess(userId, catInfo.CatalogProcess.ProcessID)
            If Not String.IsNullOrEmpty(reportingTreeNodeWhere) Then
                If String.IsNullOrEmpty(sqlRestrictions) Then
                    sqlRestrictions = reportingTreeNodeWhere
                Else
                    sqlRestrictions = sqlRestrictions & " and " & reportingTreeNodeWhere
                End If

            End If


            'Handle measure errors
            Select Case operation.ToLower
                ' Only sum and avg need a numeric measure, and a non-numeric measure gives
                ' "#Operation!". The operation name is matched without regard to case.
                Case "sum", "avg"
                    catInfo.CatalogProcess.ProcessColumnsDic.TryGetValue(measureToOperateOn.ToLower, oColMeasure)
                    If oColMeasure IsNot Nothing Then
                        If oColMeasure.IsSQLTypeNumeric = False Then
                            value = "#Operation!"
                            Return True
                        End If
                    Else
                        value = "#Field2!"
                        Return True
                    End If
                Case "count", "min", "max", "list", "countdistinct"
                ' Any operation other than sum, avg, count, min, max, list or countdistinct is
                ' rejected.
                Case Else
                    value = "#Operation!"
                    Return True
            End Select


            dataRetrievalReturnMessage = String.Empty
            'dimsAsArray can be empty in the case of listing. If the list button is used (as opposed to using the list formula), the cube becomes =EBIList without parameters.
            'When the framework will be modified to take global parameters into account, dimsAsArray will be used to retrieve them

            'handle searching the value
            If dimsAsArray IsNot Nothing Then
                ' With no dimensions at all, an empty dictionary is used so that key building and
                ' retrieval still get a non-null map.
                dimsAndValuesDic = BuildDimensionsAndValuesDictionary(dimsAsArray, dimsValuesAsArray)
            Else
                dimsAndValuesDic = New Dictionary(Of String, ExcelFormulaParamInfo)
            End If

            'Cache
            BuildKeys(fullKey, fullQueryResultKey, centralPointURL, dimensionsForGroupBy, dimsAndValuesDic, measureToOperateOn, operation, catInfo, envInfo, sqlRestrictions)

            'Direct from DB (no cache)
            If String.Compare(operation, "list", ignoreCase:=True) = 0 Then
                'if list is asked, get list directly from source and not from cache
                'Need to make the formula call list method 
                dataRetrievalReturnMessage = SharedResources.SharedResourceManager.GetString("MSG_DIRECT_FROM_SOURCE_3")
                ' "list" always reads from the source with the ordering and distinct settings. The
                ' keys built above are not used on this path.
                Return CacheAccessorAppBlock.Instance.TryGetListDirectlyFromSource(value, dimsAndValuesDic, catInfo, envInfo, measureToOperateOn, operation, sqlRestrictions, String.Empty, optionalOrderingSettingForList, optionalDistinctSettingForList, reportingTreeNode, reportingConditions)

            Else
                ' Unless a refresh is forced, the cache is tried first with both keys. A cache hit
                ' returns at once, and a miss or a forced refresh falls through to a direct read,
                ' which also sets the "from source" message.
                If Not forceRefresh AndAlso CacheAccessorAppBlock.Instance.TryGetFromCache(loginToken, value, centralPointURL, fullKey, dimsAndValuesDic, catInfo, envInfo, dimensionsForGroupBy, measureToOperateOn, operation, sqlRestrictions, fullQueryResultKey, reportingTreeNode, reportingConditions) Then
                    Return True
                Else
                    dataRetrievalReturnMessage = SharedResources.SharedResourceManager.GetString("MSG_DIRECT_FROM_SOURCE_2")
                    ' The direct read gets the reporting-tree conditions but not the SQL
                    ' restrictions, while the cache lookup above gets both.
                    Return CacheAccessorAppBlock.Instance.TryGetValueDirectlyFromSource(loginToken, value, centralPointURL, dimsAndValuesDic, catInfo, envInfo, dimensionsForGroupBy, measureToOperateOn, operation, reportingConditions)
                End If


            End If
        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' retrieving of the reportingTreeNode can lead to several series of filters (because of the chain tree)(one series of filter for each node used to create the chain tree) 
    ''' </summary>
    ''' <param name="filters"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsLikeOrLikeOrWildOrExcludeOperatorInReportingTree(ByRef filters As List(Of List(Of ReportingTreeNodeFilterInfo))) As Boolean
        ' Reports True as soon as any value in any group uses a wildcard ("*" or "?"), a list
        ' (";") or a leading "!". Ranges written with ":" do not count.
        For Each filtersForNode As List(Of ReportingTreeNodeFilterInfo) In filters
            For Each filter As ReportingTreeNodeFilterInfo In filtersForNode
                If filter.Value.Contains("*") Or filter.Value.Contains(";") Or filter.Value.Contains("?") Or filter.Value.StartsWith("!") Then
                    Return True
                End If

            Next
        Next
        Return False
    End Function

    Public Function GetReportingTreeNodeFilters(reportingTreeNode As String) As List(Of List(Of ReportingTreeNodeFilterInfo))
        Return CacheAccessorAppBlock.Instance.GetReportingTreeNodeFilters(reportingTreeNode)
    End Function

    ''' <summary>
    ''' Resolves a filter to its catalog column's full source-and-field name through the filter's
    ''' global parameter name.
    ''' </summary>
    Public Function GetReportingTreeNodeColId(ByRef catalogInfo As CatalogInfo, ReportingTreeNodeFilterInfo As ReportingTreeNodeFilterInfo) As String
        Dim oCol As ColumnInfo = Nothing
        Dim parameterName As String = CacheAccessorAppBlock.Instance.GetGlobalParameter(ReportingTreeNodeFilterInfo.Id)
        oCol = Nothing
        catalogInfo.CatalogParameters.TryGetValue(parameterName, oCol)
        Return oCol.ColumnFullName_SourceAndField
    End Function

    ''' <summary>
    ''' Builds a SQL condition for the node in which filters inside a group are joined by "and" and
    ''' groups are joined by "or". For example, two groups give " ((a = 'x' and b = 'y') or (c =
    ''' 'z'))". Returns an empty string when the node has no filter groups.
    ''' </summary>
    Public Function GetReportingTreeNodeWhereClause(ByRef reportingTreeNode As String, ByRef catalogInfo As CatalogInfo, ByRef envInfo As EnvironmentInfo) As String
        Dim ds As DataSourceEntity = Nothing
        Dim oCol As New ColumnInfo
        Dim reportingTreeNodeWhere As String = String.Empty
        ' Finds the data source of the catalog process in the current environment, which is needed
        ' to format field names with brackets.
        Dim bf As New Cyrino.BusinessLogic.EnvironmentBL(Session.SessionVariables.ServiceManager)
        Dim lstEnv As List(Of BICoreModels.BusinessEntities.EnvironmentEntity) = bf.GetAllEnvAndDataSource()
        For Each env As BICoreModels.BusinessEntities.EnvironmentEntity In lstEnv
            If env.ID = envInfo.EnvironmentID AndAlso env.DataSources.ContainsKey(catalogInfo.CatalogProcess.DataSourceID) Then
                ds = DirectCast(env.DataSources(catalogInfo.CatalogProcess.DataSourceID), DataSourceEntity)
                Exit For
            End If
        Next
        Dim listOfReportingTreeNodeFiltersListOfList As List(Of List(Of ReportingTreeNodeFilterInfo)) = CacheAccessorAppBlock.Instance.GetReportingTreeNodeFilters(reportingTreeNode)
        If listOfReportingTreeNodeFiltersListOfList IsNot Nothing Then
            Dim isFirstGroup As Boolean = True
            reportingTreeNodeWhere = String.Empty
            For Each listOfReportingTreeNodeFilters As List(Of ReportingTreeNodeFilterInfo) In listOfReportingTreeNodeFiltersListOfList
                Dim operat As String
                ' The first group opens two parentheses: one wraps the whole clause, which is
                ' closed after the loop, and the other wraps the group itself.
                If isFirstGroup Then
                    reportingTreeNodeWhere &= " (("
                Else
                    reportingTreeNodeWhere &= " or ("
                End If
                Dim isFirstFilter As Boolean = True
                For Each filtre As ReportingTreeNodeFilterInfo In listOfReportingTreeNodeFilters
                    Dim parameterName As String = CacheAccessorAppBlock.Instance.GetGlobalParameter(filtre.Id)
                    catalogInfo.CatalogParameters.TryGetValue(parameterName, oCol)
                    Dim value As String = String.Empty
                    Dim delimiter As String
                    ' Numeric columns take values without quotes and other columns take single
                    ' quotes. Filters whose parameter has no column add nothing to the group.
                    If oCol IsNot Nothing Then
                        If (oCol.IsSQLTypeNumeric) Then
                            delimiter = ""
                        Else
                            delimiter = "'"
                        End If
                        Dim isNotOperator As Boolean = False
                        Dim filtreValue = filtre.Value
                        ' A leading "!" negates the filter. It is removed here and applied later
                        ' by reversing the operator.
                        If filtreValue.StartsWith("!") Then
                            isNotOperator = True
                            filtreValue = filtre.Value.Remove(0, 1)
                        End If
                        ' Doubles single quotes inside a quoted value, so O'Neil becomes
                        ' 'O''Neil'.
                        If delimiter = "'" Then
                            filtreValue = filtreValue.Replace("'", "''")
                        End If
                        ' Wildcards map to LIKE patterns, so "AB*" becomes Like 'AB%' and "A?C"
                        ' becomes Like 'A_C'. "*" is checked before "?", and both before ranges
                        ' and lists.
                        If filtreValue.Contains("*") Then
                            operat = " Like "
                            value = delimiter + filtreValue.Replace("*", "%") + delimiter
                        ElseIf filtreValue.Contains("?") Then
                            operat = " Like "
                            value = delimiter + filtreValue.Replace("?", "_") + delimiter
                        ElseIf filtreValue.Contains(":") Then
                            operat = " Between "
                            ' A range such as "[10:20]" on a numeric column gives Between 10 and
                            ' 20, and on a text column Between '10' and '20'.
                            Dim values As String() = filtreValue.Replace("[", "").Replace("]", "").Split(":"c)
                            value = delimiter + values(0) + delimiter + " and " + delimiter + values(1) + delimiter
                        ElseIf filtre.Value.Contains(";") Then
                            ' A list such as "a;b" gives In ('a','b') on a text column.
                            operat = " In "
                            Dim values As String() = filtreValue.Split(";"c)
                            For i = 0 To values.Length - 1
                                values(i) = delimiter + values(i) + delimiter
                            Next
                            value = "(" + String.Join(",", values) + ")"

                        Else
                            operat = " = "
                            value = delimiter + filtreValue + delimiter
                        End If

                        ' Negation turns " = " into " <> " and prefixes any other operator with
                        ' NOT, so "!A*" gives NOT Like 'A%' and "!a;b" gives NOT In ('a','b').
                        If isNotOperator Then
                            operat = ReverseOperator(operat)
                        End If
                        If isFirstFilter Then
                            reportingTreeNodeWhere = reportingTreeNodeWhere & DataHelper.FormatFieldWithBrackets(oCol, ds, False) & operat & value
                        Else
                            reportingTreeNodeWhere = reportingTreeNodeWhere & " and " & DataHelper.FormatFieldWithBrackets(oCol, ds, False) & operat & value
                        End If
                        isFirstFilter = False
                    End If
                Next
                ' Closes the current group. A group whose filters were all skipped leaves empty
                ' parentheses.
                reportingTreeNodeWhere &= ")"
                isFirstGroup = False
            Next
            ' Closes the outer parenthesis that the first group opened.
            If Not String.IsNullOrEmpty(reportingTreeNodeWhere) Then
                reportingTreeNodeWhere &= ")"
            End If

        End If
        Return reportingTreeNodeWhere

    End Function

    ''' <summary>
    ''' Only " = " has its own inverse. Like, In and Between become " NOT Like ", " NOT In " and "
    ''' NOT Between ".
    ''' </summary>
    Private Function ReverseOperator(ByRef operatorToReverse As String) As String
        If operatorToReverse = " = " Then
            Return " <> "

        End If
        Return " NOT" + operatorToReverse

    End Function
    ''' <summary>
    ''' Pairs dimensions with values by position and keys each pair by the lower-cased dimension
    ''' name, with values trimmed. Missing values become empty strings. Two dimensions that differ
    ''' only in case make Add throw.
    ''' </summary>
    Public Function BuildDimensionsAndValuesDictionary(ByRef dimensionArray As String(), ByRef dimensionsValueArray As String()) As Dictionary(Of String, ExcelFormulaParamInfo)

        'add the dimensNSIONS AND VALUES in a ExcelFormulaParamInfo 
        _dimsAndVals = New Dictionary(Of String, ExcelFormulaParamInfo)
        ' Tracks the position in the value array, so the third dimension takes the third value
        ' whether or not earlier dimensions carried a not-operator.
        Dim indexValue As Integer = 0
        If dimensionArray.Length > 0 Then
            Dim notOperatorIncluded As Boolean

            'handle searching the value
            For Each dimension As String In dimensionArray
                ' A dimension containing the not-operator symbol loses its first character and is
                ' marked as negated, so "!region" is stored under "region" with the flag set.
                If dimension.Contains(Constants.NotLogicalOperatorSymbol) Then
                    dimension = dimension.Substring(1)
                    notOperatorIncluded = True
                Else
                    notOperatorIncluded = False
                End If
                'Manage case where there is no value (can happen when calling a price template directly from Excel)
                If dimensionsValueArray Is Nothing Then
                    ' With no value array at all, every dimension gets an empty value.
                    _dimsAndVals.Add(dimension.ToLower, New ExcelFormulaParamInfo(dimension, String.Empty, notOperatorIncluded))
                Else
                    If dimensionsValueArray.Length > indexValue Then
                        ' For example, dimensions {"region","product"} with values {" North
                        ' ","Bikes"} give region to "North" and product to "Bikes".
                        _dimsAndVals.Add(dimension.ToLower, New ExcelFormulaParamInfo(dimension, Trim(dimensionsValueArray(indexValue)), notOperatorIncluded))
                    Else
                        _dimsAndVals.Add(dimension.ToLower, New ExcelFormulaParamInfo(dimension, String.Empty, notOperatorIncluded))

                    End If
                End If
                indexValue += 1
            Next
        End If
        Return _dimsAndVals
    End Function

    ''' <summary>
    ''' Builds two pipe-separated cache keys that both start with url, process, environment, measure
    ''' and operation, so cache resets can target a process or an environment by prefix. Both keys
    ''' end with the SQL restrictions.
    ''' </summary>
    Private Sub BuildKeys(ByRef fullKey As String, ByRef fullQueryResultKey As String, ByRef centralPointURL As String, ByRef dimensionsForGroupBy As String, ByRef dimensionsAndValues As Dictionary(Of String, ExcelFormulaParamInfo), ByRef measureToOperateOn As String, ByRef operation As String, ByRef catInfo As CatalogInfo, ByRef envInfo As EnvironmentInfo, ByRef sqlRestrictions As String)
        'Full key is hierarchical in order to be able to reset cache at the process level / environment level
        Dim sbKey As New StringBuilder
        Dim sbQueryResultKey As New StringBuilder
        ' The full key starts with the same five parts as the query-result key below.
        sbKey.Append(centralPointURL)

        sbKey.Append("|" & catInfo.CatalogProcess.ProcessID)
        sbKey.Append("|" & envInfo.EnvironmentID)
        sbKey.Append("|" & measureToOperateOn)
        sbKey.Append("|" & operation)
        'no need to put this  parameters for SQLQueryResults_TestResult keys which contains information with value  quived dimensions some thing as that below
        '[value,process_id,env_id,categorie,avg,*,*,*,A,*,Middlefordatami å]
        'the possible * will appear after the measure in a very clear way
        sbQueryResultKey.Append(centralPointURL)
        sbQueryResultKey.Append("|" & catInfo.CatalogProcess.ProcessID)
        sbQueryResultKey.Append("|" & envInfo.EnvironmentID)
        sbQueryResultKey.Append("|" & measureToOperateOn)
        sbQueryResultKey.Append("|" & operation)

        For Each pair As KeyValuePair(Of String, ExcelFormulaParamInfo) In dimensionsAndValues
            ' Dimensions whose value is "*" or the open range "[*:*]" are left out of both keys,
            ' because they do not narrow the query.
            If pair.Value.ParamValue <> "*" And pair.Value.ParamValue <> "[*:*]" Then
                ' A dimension that InStrArray finds in the group-by list adds only its name to the
                ' full key, so all its members share one entry. For example, the full key ends
                ' "|region" while the result key ends "|region=North".
                If Basics.LibraryFunctions.StringFunctions.InStrArray(dimensionsForGroupBy.ToLower, pair.Key.ToLower) Then
                    sbKey.Append("|" & pair.Key)
                ElseIf pair.Value.ParamNotOperatorIncluded Then
                    sbKey.Append("|" & pair.Key & "!" & pair.Value.ParamValue)
                Else
                    sbKey.Append("|" & pair.Key & "=" & pair.Value.ParamValue)
                End If
                'The Queryresult key should contains by advance both reportingTreenode and normal dimension members
                If pair.Value.ParamNotOperatorIncluded Then
                    ' Unlike the full key, the query-result key always holds the dimension value,
                    ' whether the dimension is used for grouping or not.
                    sbQueryResultKey.Append("|" & pair.Key & "!" & pair.Value.ParamValue)

                Else
                    sbQueryResultKey.Append("|" & pair.Key & "=" & pair.Value.ParamValue)
                End If
            End If
        Next

        'Full key must always contains sql restrictions to the table in order to reset the cache by user in case of change of security
        sbKey.Append("|" & sqlRestrictions)
        sbQueryResultKey.Append("|" & sqlRestrictions)

        fullKey = sbKey.ToString
        fullQueryResultKey = sbQueryResultKey.ToString
    End Sub


    ''' <summary>
    ''' Exposes the cache app block's information table as a shared call, so no QryService instance
    ''' or session is needed.
    ''' </summary>
    Public Shared Function GetCacheInfo() As DataTable
        Return CacheAccessorAppBlock.Instance.GetCacheInfo()
    End Function
End Class
