' Turns process definitions fetched through the process service client into ProcessInfo and
' PromptInfo objects. It also passes stored-procedure runs, parameter saves and SQL resolution
' back to the services. FillObjectInfo and GetPrompt share one Shared cache keyed by process id or
' prompt nickname, which they read and fill only when no environment key is given. Reset empties
' that cache. ConvertProcess maps the entity, asks the service for SELECT and FROM text when a
' data source is supplied, and hands fields, variables, stored procedure and parameters page to
' private mappers. Each service call copies its response's EventEntity onto the instance, so after
' a chain of calls only the last event remains.
Imports Cyrino.Basics
Imports Cyrino.Info
Imports BICoreModels.BusinessEntities
Imports Dratalia.Interfaces
Imports Dratalia.BaseStrings
Imports BICoreModels.ServiceModels
Imports BICoreModels.ViewModels
Imports BICoreModels


''' <summary>
''' Each instance keeps the EventEntity of its most recent service call, while the process cache
''' below is shared by every instance in the application domain.
''' </summary>
Public Class ProcessDAL
    Inherits BaseDAL


    ''' <summary>
    ''' Maps a process id or a prompt nickname to the fetched BIProcess. Entries are only added with
    ''' TryAdd, never replaced, so a cached definition stays until Reset clears the whole
    ''' dictionary. A concurrent dictionary lets several instances fill it at the same time.
    ''' </summary>
    Private Shared _processCache As New System.Collections.Concurrent.ConcurrentDictionary(Of String, BIProcess)


    Public Sub New(serviceManager As IServiceManager)
        MyBase.New(serviceManager)

    End Sub


    ''' <summary>
    ''' This use for API Reporting only
    ''' </summary>
    ''' <param name="processId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetProcessDataSourceID(processId As String) As String

        ' Goes straight to the service on every call; unlike FillObjectInfo it neither reads nor
        ' fills the process cache.
        Dim oResponse = processClient.GetProcessDataSourceID(processId)
        Me.EventEntity = oResponse.EventEntity

        Return oResponse.GetProcessDataSourceIDResult

    End Function

    ''' <summary>
    ''' Creates a BIP Object 
    ''' </summary>
    ''' <param name="processId"></param>
    ''' <returns>Dratalia BIP ObjectInfo </returns>
    ''' <remarks></remarks>
    Public Function FillObjectInfo(processId As String) As ProcessInfo
        ' This overload always works with an empty environment key, so it both reads and fills the
        ' cache.
        Dim processEntity As BIProcess

        ' A cached entity is reused without calling the service, so changes made on the server are
        ' seen only after Reset.
        If _processCache.ContainsKey(processId) Then
            processEntity = _processCache(processId)
        Else
            Try
                ' The empty environment key used here is the same condition under which the other
                ' overload and GetPrompt use the cache.
                Dim processResponse = processClient.GetProcess(String.Empty, processId, False)
                processEntity = processResponse.Process
                Me.EventEntity = processResponse.EventEntity
                ' TryAdd keeps whichever entry got in first if another thread cached the same id
                ' between the ContainsKey check and this call.
                _processCache.TryAdd(processId, processEntity)
            Catch ex As Exception
                ' A failed fetch is shown in a message box and not rethrown. The method then goes
                ' on to the conversion with processEntity still Nothing, and ConvertProcess
                ' returns Nothing for it.
                MsgBox(ex.Message)
            End Try
        End If

        Try
            ' No data source is passed, so ProcessSQLSelect and ProcessSQLFrom in the result are
            ' empty strings.
            Return ConvertProcess(processId, processEntity, Nothing)
        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' The cache is used only when environmentKey is empty. With a key, every call asks the service
    ''' and the result is not cached, so definitions for a named environment never replace the
    ''' default ones in the cache.
    ''' </summary>
    Public Function FillObjectInfo(processId As String, ds As DataSourceEntity, environmentKey As String) As ProcessInfo
        Dim processEntity As BIProcess

        If _processCache.ContainsKey(processId) And environmentKey = String.Empty Then
            processEntity = _processCache(processId)
        Else
            Try
                Dim processResponse = processClient.GetProcess(environmentKey, processId, False)
                processEntity = processResponse.Process
                Me.EventEntity = processResponse.EventEntity
                If environmentKey = String.Empty Then
                    _processCache.TryAdd(processId, processEntity)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

        Try
            ' Passing ds makes ConvertProcess request SQL text built for that data source's type
            ' and field delimiter.
            Return ConvertProcess(processId, processEntity, ds)
        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Returns Nothing when processEntity is Nothing, because the If block has no Else and a VB
    ''' function that reaches its end without Return yields Nothing.
    ''' </summary>
    Private Function ConvertProcess(processId As String, processEntity As BIProcess, ds As DataSourceEntity) As ProcessInfo

        If Not processEntity Is Nothing Then


            ' The ProcessInfo is keyed by the entity's own ProcessId. The processId argument is
            ' used only for the SQL service calls below.
            Dim processInfo As New ProcessInfo(processEntity.ProcessId) With {
                .DataSourceID = [processEntity].DataSourceId,
                .ProcessOwner = [processEntity].Owner}

            ' Performance is left unset on the result when the entity carries none.
            If Not [processEntity].Performance Is Nothing Then
                processInfo.Performance = New ProcessPerformanceInfo With {
                    .MaximumRecords = [processEntity].Performance.MaximumRecords,
                    .OptimizeForRecords = [processEntity].Performance.OptimizeForRecords,
                    .QueryTimeout = [processEntity].Performance.QueryTimeout
                }
            End If

            processInfo.ProcessCube = New ProcessOlapInfo With {
                    .CubeID = [processEntity].Olap.CubeGuid,
                    .SliceField = [processEntity].Olap.SliceField,
                    .Version = [processEntity].Olap.Version
                }
            Dim processSqlResponse As GetProcessSqlStatementResponse
            Dim processFromResponse As GetProcessFromResponse
            ' With a data source, two service calls produce the SELECT and FROM clauses for its
            ' type and delimiter. Each call overwrites EventEntity, so only the FROM call's event
            ' survives.
            If Not ds Is Nothing Then

                processSqlResponse = processClient.GetProcessSqlStatement(processId, ds.DataSourceType, ds.FieldDelimiter)
                Me.EventEntity = processSqlResponse.EventEntity
                processInfo.ProcessSQLSelect = processSqlResponse.GetProcessSqlStatementResult
                processFromResponse = processClient.GetProcessFrom(processId, ds.DataSourceType, ds.FieldDelimiter)
                Me.EventEntity = processFromResponse.EventEntity
                processInfo.ProcessSQLFrom = processFromResponse.GetProcessFromResult
            Else
                ' Without a data source both clauses become empty strings rather than Nothing.
                processInfo.ProcessSQLSelect = String.Empty
                processInfo.ProcessSQLFrom = String.Empty
            End If


            ' Fields aliased as *CLIENT are dropped here; see GetColumns.
            processInfo.ProcessColumns = GetColumns([processEntity].Fields)

            processInfo.ProcessVariables = GetVariables([processEntity].Variables)
            ' Both mappers return Nothing when the entity has no stored procedure or no parameters
            ' page.
            processInfo.ProcessStoredProcedure = GetStoredProcInfo([processEntity].StoredProcedure)
            processInfo.ProcessParametersPage = GetParamsPageInfo([processEntity].ParametersPage)

            processInfo.ProcessName = [processEntity].Description
            ' The WHERE text is copied as stored, with field keys left in place, whereas GetPrompt
            ' replaces field keys in its WHERE text.
            processInfo.ProcessSQLWhere = [processEntity].ProcessWhere


            processInfo.TimeoutThreshold = [processEntity].AddInForExcel.TimeOut.Threshold
            processInfo.TimeoutCacheFill = [processEntity].AddInForExcel.TimeOut.CacheFill
            processInfo.TimeoutSelectGroupBy = [processEntity].AddInForExcel.TimeOut.SelectGroupBy
            processInfo.TimeoutSelectWhere = [processEntity].AddInForExcel.TimeOut.SelectWhere
            ' Both -1 (the VB value of True) and 1 count as enabled. Zero and every other number
            ' leave dynamic OLAP off.
            Select Case [processEntity].AddInForExcel.DynamicOlap
                Case -1, 1
                    processInfo.DynamicOlapEnabled = True
                Case Else
                    processInfo.DynamicOlapEnabled = False
            End Select

            ' The interval is matched by its string form, and each case copies only the schedule
            ' fields that interval uses. For example, "week" sets days and time, while "month"
            ' sets day in month, week in month, day in week and time. Any other text gives
            ' CacheIntervalType.None with no schedule fields set.
            Select Case [processEntity].AddInForExcel.Cache.Interval.ToString
                Case "minute"
                    processInfo.CacheDetails._interval = ProcessInfo.CacheIntervalType.Minute
                    processInfo.CacheDetails._minutes = [processEntity].AddInForExcel.Cache.Minute
                Case "day"
                    processInfo.CacheDetails._time = [processEntity].AddInForExcel.Cache.Time
                    processInfo.CacheDetails._interval = ProcessInfo.CacheIntervalType.Day
                Case "week"
                    processInfo.CacheDetails._interval = ProcessInfo.CacheIntervalType.Week
                    processInfo.CacheDetails._days = [processEntity].AddInForExcel.Cache.Days
                    processInfo.CacheDetails._time = [processEntity].AddInForExcel.Cache.Time
                Case "month"
                    processInfo.CacheDetails._interval = ProcessInfo.CacheIntervalType.Month
                    processInfo.CacheDetails._dayInMonth = [processEntity].AddInForExcel.Cache.DayInMonth
                    processInfo.CacheDetails._weekInMonth = [processEntity].AddInForExcel.Cache.WeekInMonth
                    processInfo.CacheDetails._dayInWeek = [processEntity].AddInForExcel.Cache.DayInWeek
                    processInfo.CacheDetails._time = [processEntity].AddInForExcel.Cache.Time
                Case "year"
                    processInfo.CacheDetails._interval = ProcessInfo.CacheIntervalType.Year
                    processInfo.CacheDetails._date = [processEntity].AddInForExcel.Cache.Date
                    processInfo.CacheDetails._time = [processEntity].AddInForExcel.Cache.Time
                Case Else
                    processInfo.CacheDetails._interval = ProcessInfo.CacheIntervalType.None

            End Select


            Return processInfo

        End If


    End Function

    ''' <summary>
    ''' Clears the cache for every instance at once, so the next FillObjectInfo or GetPrompt call
    ''' without an environment key fetches from the service again.
    ''' </summary>
    Public Sub Reset()
        If _processCache IsNot Nothing Then
            _processCache.Clear()

        End If

    End Sub

    ''' <summary>
    ''' Builds one ColumnInfo per field, in the fields' order, skipping fields whose TableAlias is
    ''' "*CLIENT".
    ''' </summary>
    Private Function GetColumns(fields As List(Of ProcessField)) As List(Of ColumnInfo)
        Dim columns As New List(Of ColumnInfo)

        For Each processColumn In fields
            If processColumn?.TableAlias IsNot Nothing And processColumn.TableAlias = "*CLIENT" Then Continue For
            ' The descriptive name joins the resolved group heading and column heading with a
            ' space and trims the result. Group "Sales " with heading "Amount" gives "Sales
            ' Amount"; an empty group with heading "Amount" gives "Amount".
            Dim column As New ColumnInfo With {.FieldKeyInScript = processColumn.FieldKeyInScript,
                .ColumnName = [processColumn].FieldName,
                .ColumnSource = [processColumn].TableAlias,
                .ColumnParameter = [processColumn].ParameterName,
                .ColumnDescriptiveName = (processColumn.ColumnGroupHeadingResolved.Trim & " " & processColumn.ColumnHeadingResolved).Trim,
                .DrataliaDataType = processColumn.DataType,
                .SortOrderForPrompt = processColumn.SortOrderForPrompt
    }

            ' When both headings are blank, the field name becomes the descriptive name.
            If column.ColumnDescriptiveName.Length = 0 Then column.ColumnDescriptiveName = column.ColumnName

            column.ColumnTextSize = [processColumn].Datalength

            ' The SQL type depends on length as well as data type for Numeric fields; see
            ' ConvertString2SqlDbType.
            column.ColumnType = ConvertString2SqlDbType([processColumn].DataType, [processColumn].Datalength)

            column.ColumnDefault = processColumn.DefaultValue

            ' A prompt process id only marks the column as prompted: an empty PromptInfo is
            ' attached and the id is kept as the nickname. GetPrompt is what fills a PromptInfo
            ' from such a nickname.
            If Not String.IsNullOrEmpty([processColumn].PromptProcessId) Then
                column.ColumnPrompt = New PromptInfo
                column.PromptNickName = [processColumn].PromptProcessId


            Else
                column.ColumnPrompt = Nothing
                column.PromptNickName = Nothing
            End If

            column.ColumnPromptRestricted = [processColumn].PromptRestricted

            column.ColumnVisibleLevel = [processColumn].VisibleLevel

            column.ColumnFieldType = [processColumn].DataFieldType

            column.ColumnFormat = [processColumn].Format

            ' This check runs after ColumnFieldType and the other properties have been assigned.
            ' The calculation is copied only for columns that report themselves as calculated.
            If column.IsCalculatedField Then
                column.ColumnServerCalc = [processColumn].Calculation
            End If

            ' A field without a GlobalFormat gets GlobalFormatCategoryType.None, because ?. yields
            ' Nothing and If then falls back to the second argument.
            column.ColumnGlobalFormatCategoryType = If(processColumn.GlobalFormat?.CategoryType, GlobalFormatCategoryType.None)

            columns.Add(column)
        Next

        Return columns

    End Function


    ''' <summary>
    ''' Maps each process variable one to one and keeps the list order.
    ''' </summary>
    Private Function GetVariables(variables As List(Of ProcessVariable)) As List(Of VariableInfo)

        Dim vars As New List(Of VariableInfo)

        For Each processVar In variables

            Dim var = New VariableInfo With {
                .VariableName = [processVar].Key,
                .VariableDescription = [processVar].Description,
                .VariableSyntax = [processVar].Syntax
            }

            ' Only the CONSTANT subtype becomes a constant variable. Every other subtype is
            ' treated as a script variable.
            Select Case [processVar].VariableSubType
                Case VariableSubType.CONSTANT
                    var.VariableType = VariableInfo.VariableTypeEnum.Constant
                Case Else
                    var.VariableType = VariableInfo.VariableTypeEnum.VBScript
            End Select
            ' The script text is copied for constant variables as well as script variables.
            var.VariableScript = processVar.VariableScript
            vars.Add(var)
        Next

        Return vars

    End Function
    ''' <summary>
    ''' Converts the StoredProcedureInfo back into the service entity and returns the service's
    ''' success flag. A Nothing procedure is sent as a Nothing entity.
    ''' </summary>
    Public Function ExecuteProcessStoredProcedure(loginToken As String, processId As String, envId As String, storedProcedure As StoredProcedureInfo) As Boolean


        Dim storedProcEntity As ProcessStoredProcedureEntity = GetStoredProcEntity(storedProcedure)

        ' The request takes the environment id before the process id, the reverse of this method's
        ' parameter order.
        Dim request = New ExecuteStoredProcedureRequest(loginToken, envId, processId, storedProcEntity)
        Dim response = processClient.ExecuteStoredProcedure(request)
        Me.EventEntity = response.EventEntity
        Return response.ExecuteStoredProcedureResult
    End Function

    Public Function ResolveStoredProcedureGlobalVariables(envId As String, storedProcedure As StoredProcedureInfo) As Boolean
        Dim allResolved As Boolean = True


        For Each param In storedProcedure.Parameters

            ' The length test needs at least two characters, so a lone "@" or an empty default is
            ' never looked up.
            If Not String.IsNullOrEmpty(param.DefaultValue) AndAlso Len(param.DefaultValue) > 1 AndAlso Left(param.DefaultValue, 2).Equals("@@") Then

                Dim response = processClient.GetVariableValue(envId, param.DefaultValue)
                Me.EventEntity = response.EventEntity

                ' If variable found, replace it
                If response.GetVariableValueResult Then
                    param.DefaultValue = response.VariableValue
                Else
                    allResolved = False
                End If

                ' Do the same for second default value if it exists
                If param.MultiplicityOperator = StoredProcedureInfo.StoredProcedureOperator.FromTo And Not String.IsNullOrEmpty(param.SecondDefaultValue) Then
                    ' The second default is only looked up for FromTo parameters
                    ' whose first default was a global variable. Its own text is sent without
                    ' checking for the "@@" prefix.
                    response = processClient.GetVariableValue(envId, param.SecondDefaultValue)
                    Me.EventEntity = response.EventEntity

                    'variable found
                    If response.GetVariableValueResult Then
                        param.SecondDefaultValue = response.VariableValue
                    Else
                        allResolved = False
                    End If
                End If

            End If

        Next

        Return allResolved
    End Function
    ''' <summary>
    ''' Saves each parameter's current default as a ProcessParameterViewModel resource in one
    ''' UpdateManyResource call. The call passes the view model's type name alongside the array and
    ''' returns the service's success flag.
    ''' </summary>
    Public Function SetProcessParameters(loginToken As String, parametersPage As ParametersPageInfo) As Boolean


        ' A Nothing parameters page gives an empty list, so an empty array is sent.
        Dim parameterList = GetProcessParametersViewModelList(loginToken, parametersPage)

        Dim bipRequest = New UpdateManyResourceRequest(loginToken, parameterList.ToArray, GetType(ProcessParameterViewModel).Name)
        Dim bipResponse = resourceClient.UpdateManyResource(bipRequest)
        Me.EventEntity = bipResponse.EventEntity
        Return bipResponse.UpdateManyResourceResult

    End Function

    ''' <summary>
    ''' Uses the same "@@" rule as ResolveStoredProcedureGlobalVariables, but a parameters page
    ''' entry has only one default to resolve. Values are replaced in place and any failed lookup
    ''' makes the result False.
    ''' </summary>
    Public Function ResolveParametersPageGlobalVariables(envId As String, parametersPage As ParametersPageInfo) As Boolean
        Dim allResolved As Boolean = True


        For Each param In parametersPage.Parameters

            If Not String.IsNullOrEmpty(param.DefaultValue) AndAlso Len(param.DefaultValue) > 1 AndAlso Left(param.DefaultValue, 2).Equals("@@") Then

                Dim response = processClient.GetVariableValue(envId, param.DefaultValue)
                Me.EventEntity = response.EventEntity

                ' If variable found, replace it
                If response.GetVariableValueResult Then
                    param.DefaultValue = response.VariableValue
                Else
                    allResolved = False
                End If

            End If

        Next

        Return allResolved
    End Function
    ''' <summary>
    ''' Converts the service entity into StoredProcedureInfo, translating each parameter's operator
    ''' between the two enums of matching names. Returns Nothing when the entity is Nothing.
    ''' </summary>
    Private Function GetStoredProcInfo(storedProcEntity As ProcessStoredProcedureEntity) As StoredProcedureInfo

        Dim storedProc As StoredProcedureInfo = Nothing
        Dim paramList As List(Of StoredProcedureInfo.StoredProcedureParameterInfo) = New List(Of StoredProcedureInfo.StoredProcedureParameterInfo)
        Dim procOp As StoredProcedureInfo.StoredProcedureOperator

        If storedProcEntity IsNot Nothing Then
            For Each param As ProcessStoredProcedureParameterEntity In storedProcEntity.Parameters
                Select Case param.Operator
                    Case StoredProcedureOperator.Single
                        procOp = StoredProcedureInfo.StoredProcedureOperator.Single
                    Case StoredProcedureOperator.Multiple
                        procOp = StoredProcedureInfo.StoredProcedureOperator.Multiple
                    Case StoredProcedureOperator.FromTo
                        procOp = StoredProcedureInfo.StoredProcedureOperator.FromTo
                End Select


                ' Parameters keep the entity's order, with both defaults and the prompt id carried
                ' over.
                paramList.Add(New StoredProcedureInfo.StoredProcedureParameterInfo(param.FieldName, param.FieldDescription, param.DefaultValue, param.SecondDefaultValue, param.PromptId, procOp))
            Next
            storedProc = New StoredProcedureInfo(storedProcEntity.Name, storedProcEntity.DataSourceId, paramList)

        End If

        Return storedProc

    End Function

    ''' <summary>
    ''' Keeps only each parameter's name and default value, in order, plus the page's process id. A
    ''' Nothing entity gives Nothing.
    ''' </summary>
    Private Function GetParamsPageInfo(paramsPageEntity As ProcessParametersPageEntity) As ParametersPageInfo

        Dim paramsPage As ParametersPageInfo = Nothing
        Dim paramList As List(Of ParametersPageInfo.ProcessParameterInfo) = New List(Of ParametersPageInfo.ProcessParameterInfo)


        If paramsPageEntity IsNot Nothing Then
            For Each param As ProcessParameterEntity In paramsPageEntity.Parameters
                paramList.Add(New ParametersPageInfo.ProcessParameterInfo(param.Name, param.DefaultValue))
            Next
            paramsPage = New ParametersPageInfo(paramsPageEntity.ProcessID, paramList)
        End If

        Return paramsPage

    End Function

    ''' <summary>
    ''' Reverses GetStoredProcInfo for sending to the service. A new parameter entity is built for
    ''' each parameter, so the result holds no parameter objects from the input.
    ''' </summary>
    Private Function GetStoredProcEntity(storedProc As StoredProcedureInfo) As ProcessStoredProcedureEntity

        Dim storedProcEntity As ProcessStoredProcedureEntity = Nothing
        Dim paramList As List(Of ProcessStoredProcedureParameterEntity) = New List(Of ProcessStoredProcedureParameterEntity)
        Dim procOp As ProcessStoredProcedureParameterEntity

        If storedProc IsNot Nothing Then
            For Each param As StoredProcedureInfo.StoredProcedureParameterInfo In storedProc.Parameters
                procOp = New ProcessStoredProcedureParameterEntity
                Select Case param.MultiplicityOperator
                    Case StoredProcedureInfo.StoredProcedureOperator.Single
                        procOp.Operator = StoredProcedureOperator.Single
                    Case StoredProcedureInfo.StoredProcedureOperator.Multiple
                        procOp.Operator = StoredProcedureOperator.Multiple
                    Case StoredProcedureInfo.StoredProcedureOperator.FromTo
                        procOp.Operator = StoredProcedureOperator.FromTo
                End Select

                procOp.FieldName = param.FieldName
                procOp.FieldDescription = param.FieldDescription
                procOp.DefaultValue = param.DefaultValue
                procOp.SecondDefaultValue = param.SecondDefaultValue
                procOp.PromptId = param.PromptId

                paramList.Add(procOp)
            Next
            storedProcEntity = New ProcessStoredProcedureEntity With {
                .Name = storedProc.Name,
                .DataSourceId = storedProc.DataSourceId,
                .Parameters = paramList
            }
        End If

        Return storedProcEntity

    End Function
    ''' <summary>
    ''' Returns List(Of Object) so that ToArray yields the Object array handed to
    ''' UpdateManyResourceRequest.
    ''' </summary>
    Private Function GetProcessParametersViewModelList(loginToken As String, parametersPage As ParametersPageInfo) As List(Of Object)
        Dim processParameterViewModelList As New List(Of Object)
        Dim processParamVM As ProcessParameterViewModel

        If parametersPage IsNot Nothing Then
            For Each param In parametersPage.Parameters
                ' Each entry is stamped with the current local time as LastSet. CInt converts the
                ' page's process id and throws for a non-numeric id.
                processParamVM = New ProcessParameterViewModel With {
                            .ParameterValue = param.DefaultValue,
                            .ParameterName = param.Name,
                            .ProcessId = CInt(parametersPage.ProcessID),
                            .Token = loginToken,
                            .LastSet = Date.Now
                            }
                processParameterViewModelList.Add(processParamVM)
            Next
        End If

        Return processParameterViewModelList

    End Function

    ''' <summary>
    ''' Sends the query to the service to be resolved for the given process and environment and
    ''' returns the resolved text as received.
    ''' </summary>
    Public Function GetProcessSqlStringResolved(loginToken As String, processId As String, environmentId As String, query As String) As String
        Dim request = New GetProcessSqlStringResolvedRequest(loginToken, processId, environmentId, query)
        Dim response = processClient.GetProcessSqlStringResolved(request)
        Me.EventEntity = response.EventEntity
        Return response.GetProcessSqlStringResolvedResult
    End Function

    ''' <summary>
    ''' Builds a PromptInfo from a prompt nickname. It finds the prompt process, then takes the data
    ''' source with that process's id from the environment whose ID equals environmentKey. It then
    ''' asks the service for SELECT, FROM and ORDER BY text and rewrites field keys in the WHERE and
    ''' ORDER BY. Returns Nothing for an empty nickname or when no process is found.
    ''' </summary>
    Public Function GetPrompt(promptNickname As String, environmentKey As String) As PromptInfo

        Dim prompt As PromptInfo = Nothing
        Dim promptProcess As New BIProcess
        Dim promptDataSource As New DataSourceEntity

        If promptNickname.Length > 0 Then

            ' The cache is keyed by nickname here and used only when environmentKey is empty, as
            ' in FillObjectInfo.
            If _processCache.ContainsKey(promptNickname) And environmentKey = String.Empty Then
                promptProcess = _processCache(promptNickname)
            Else
                'Nickname should identify a Process 
                Dim processResponse = processClient.GetProcessByPromptNickname(environmentKey, promptNickname)
                promptProcess = processResponse.Process
                Me.EventEntity = processResponse.EventEntity
                If promptProcess IsNot Nothing Then
                    ' The process found by nickname is replaced by a full GetProcess fetch on its
                    ' id.
                    Dim promptProcessResp = processClient.GetProcess(environmentKey, promptProcess.ProcessId, False)
                    promptProcess = promptProcessResp.Process
                    Me.EventEntity = promptProcessResp.EventEntity
                End If
                If environmentKey = String.Empty Then
                    ' The result is cached even when it is Nothing, so a nickname that found no
                    ' process keeps returning Nothing until Reset.
                    _processCache.TryAdd(promptNickname, promptProcess)
                End If
            End If

            If Not promptProcess Is Nothing Then
                Dim environmentResponse = environmentClient.GetEnvironmentsByDataSourceID(promptProcess.DataSourceId)
                Dim environments As List(Of EnvironmentEntity) = environmentResponse.Environments.ToList
                Me.EventEntity = environmentResponse.EventEntity

                ' If no environment matches, promptDataSource stays the new empty DataSourceEntity
                ' created at the start, and its default type and delimiter go to the SQL calls
                ' below.
                For Each environment In environments
                    If environment.ID = environmentKey AndAlso environment.DataSources.ContainsKey(promptProcess.DataSourceId) Then
                        promptDataSource = environment.DataSources(promptProcess.DataSourceId)
                        Exit For
                    End If
                Next

                prompt = New PromptInfo With {
                    .PromptProcessID = promptProcess.ProcessId,
                    .PromptDatasourceID = promptProcess.DataSourceId,
                    .PromptColumnName = promptProcess.ReturnFieldForPrompt
                }

                Dim processSqlResponse = processClient.GetProcessSqlStatement(promptProcess.ProcessId, promptDataSource.DataSourceType, promptDataSource.FieldDelimiter)
                Me.EventEntity = processSqlResponse.EventEntity
                prompt.PromptSQLSelect(True) = processSqlResponse.GetProcessSqlStatementResult

                Dim processFromResponse = processClient.GetProcessFrom(promptProcess.ProcessId, promptDataSource.DataSourceType, promptDataSource.FieldDelimiter)
                Me.EventEntity = processFromResponse.EventEntity
                prompt.PromptSQLFrom = processFromResponse.GetProcessFromResult

                prompt.PromptSQLWhere = promptProcess.ProcessWhere

                Dim processOrderByResponse = processClient.GetProcessOrderBy(promptProcess.ProcessId)
                Me.EventEntity = processOrderByResponse.EventEntity

                prompt.PromptSQLOrderBy = processOrderByResponse.GetProcessOrderByResult

                ' DistinctSelection is converted with Convert.ToBoolean, and a prompt never
                ' groups.
                prompt.PromptDistinct = Convert.ToBoolean(promptProcess.DistinctSelection)
                prompt.PromptGroupBy = False

                Dim promptColumn As ColumnInfo

                ' Uses the same *CLIENT exclusion as GetColumns.
                For Each field In promptProcess.Fields
                    If field?.TableAlias IsNot Nothing And field.TableAlias = "*CLIENT" Then Continue For
                    promptColumn = New ColumnInfo
                    ' Only fields without a calculation have their FieldKey replaced in WHERE and
                    ' ORDER BY by the name ReplaceReservedWords builds for the data source. Those
                    ' fields also get their alias and field name passed through
                    ' ReplaceReservedWordsTable. Calculated fields keep the raw alias and field
                    ' name.
                    If String.IsNullOrEmpty(field.Calculation) Then
                        prompt.PromptSQLWhere = prompt.PromptSQLWhere.Replace(field.FieldKey, ProcessEntity.ReplaceReservedWords(field, promptDataSource.DataSourceType, promptDataSource.FieldDelimiter, False))
                        prompt.PromptSQLOrderBy = prompt.PromptSQLOrderBy.Replace(field.FieldKey, ProcessEntity.ReplaceReservedWords(field, promptDataSource.DataSourceType, promptDataSource.FieldDelimiter, False))
                        promptColumn.ColumnFullName_SourceAndField = ProcessEntity.ReplaceReservedWordsTable(field.TableAlias, promptDataSource.DataSourceType) & "." & ProcessEntity.ReplaceReservedWordsTable(field.FieldName, promptDataSource.DataSourceType)
                    Else
                        promptColumn.ColumnFullName_SourceAndField = field.TableAlias & "." & field.FieldName
                    End If
                    promptColumn.ColumnFullName_ServerCalcAlone = field.TableAliasDotFieldNameOrCalculation
                    promptColumn.ColumnServerCalc = ProcessEntity.ReplaceReservedWordsForCalculations(field.Calculation, promptDataSource.DataSourceType, promptDataSource.FieldDelimiter)
                    ' Uses the unresolved headings, unlike GetColumns, which uses the resolved
                    ' ones, and does not fall back to the field name when both are blank.
                    promptColumn.ColumnDescriptiveName = (field.ColumnGroupHeading.Trim & " " & field.ColumnHeading).Trim
                    promptColumn.FieldKeyInScript = field.FieldKeyInScript
                    promptColumn.DrataliaDataType = field.DataType
                    promptColumn.SortOrderForPrompt = field.SortOrderForPrompt
                    prompt.PromptColumns.Add(promptColumn)

                Next

            End If
        End If

        Return prompt

    End Function

    ''' <summary>
    ''' Numeric becomes Float when its length is positive and Int otherwise, so length 10 gives
    ''' Float and length 0 gives Int. Every date and time kind maps to DateTime, and CHAR and any
    ''' unlisted type map to NVarChar.
    ''' </summary>
    Private Function ConvertString2SqlDbType(colType As DrataliaDataTypes, colLen As Integer) As SqlDbType

        Select Case colType
            Case DrataliaDataTypes.Numeric
                If colLen > 0 Then
                    Return SqlDbType.Float
                End If
                Return SqlDbType.Int
            Case DrataliaDataTypes.CHAR
                Return SqlDbType.NVarChar
            Case DrataliaDataTypes.INTEGER
                Return SqlDbType.Int
            Case DrataliaDataTypes.DateTime, DrataliaDataTypes.Date
                Return SqlDbType.DateTime
            Case DrataliaDataTypes.Time
                Return SqlDbType.DateTime
            Case DrataliaDataTypes.Year
                Return SqlDbType.DateTime
            Case DrataliaDataTypes.YearMonth
                Return SqlDbType.DateTime
            Case DrataliaDataTypes.YearMonthDay
                Return SqlDbType.DateTime
            Case Else
                Return SqlDbType.NVarChar
        End Select


    End Function

End Class
