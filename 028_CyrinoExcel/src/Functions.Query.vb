' Handles sign-in, the live server connection and the worksheet query path. IsAuthenticated either
' reuses the stored token or shows the login dialog. It then handles evicting another session,
' starts the SignalR client and loads the user's permissions. DrataliaQuery chains Init,
' authentication, process and data-source checks, the once-per-process stored procedure prompt and
' a cache lookup. Every failure comes back as a "#...!" text for the cell instead of an exception.
' Sets on the class (validated and canceled data-source pairs, executed stored procedures, the
' result cache) keep each check to one run per session, and the XML helpers list environments for
' pickers.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Windows.Forms
Imports BICoreModels
Imports BICoreModels.BusinessEntities
Imports BICoreModels.Interfaces
Imports Cyrino.Basics
Imports Cyrino.Basics.LibraryFunctions
Imports Cyrino.BusinessLogic
Imports Cyrino.Excel.Service
Imports Cyrino.Info
Imports Cyrino.Info.Helper
Imports Cyrino.Prompt
Imports Excel.GartaZo
Imports LoginWPF
Imports Microsoft.Extensions.Logging
Imports Microsoft.Office.Interop
Imports CalsaDex.Dratalia.SignalRClient
Imports Dratalia.SharedResources
Imports Session

Partial Public Class Functions

    ''' <summary>
    ''' Only one client lives in SessionVariables.WSClient. The tab id and product code go in one
    ''' dictionary and the login token in the other. Start and Authenticate run on the thread pool
    ''' in that order, and the caller does not wait, so this returns before the connection is up.
    ''' </summary>
    Private Sub InitializeSignalRClient(dispatcher As System.Windows.Threading.Dispatcher, browserTabID As String, loginToken As String, productId As String)
        ' The previous client is disposed first, so a repeated sign-in does not leave a second
        ' connection with handlers still attached. The null-conditional covers the first sign-in.
        SessionVariables.WSClient?.Dispose()
        Dim signalrClientLogger As ILogger(Of SignalRClient) = SessionVariables.ServiceManager.GetService(Of ILoggerFactory).CreateLogger(Of SignalRClient)
        Dim wsConfig As SignalRClientConfiguration = New SignalRClientConfiguration(GartaZosConfiguration.BaseURL, New Dictionary(Of String, String)() From {{"BrowserTabId", browserTabID}, {"ProductCode", productId}}, New Dictionary(Of String, String)() From {{"Token", loginToken}})
        SessionVariables.WSClient = New SignalRClient(signalrClientLogger, wsConfig)
        ' Handlers are attached before the start task is queued, so events raised while connecting
        ' are not missed.
        AddHandler SessionVariables.WSClient.OnMaxRetriesReached, AddressOf OnMaxRetriesReached
        SessionVariables.WSClient.[On]("ForceDisconnect", AddressOf OnForceDisconnect)
        Task.Run(Async Function()
                     Await SessionVariables.WSClient.SafeStart()
                     Await SessionVariables.WSClient.Authenticate()
                 End Function)
    End Sub

    ''' <summary>
    ''' The server ended this session: the user was evicted by a sign-in elsewhere or logged out
    ''' there. The live connection is stopped and the next call signs in again.
    ''' </summary>
    Private Sub OnForceDisconnect()
        _logger.LogWarning("The server ended the session ({Event}).", "ForceDisconnect")
        GartaZosConfiguration.RequireInit = True
        ' The client is copied to a local so the background stop acts on this connection even if a
        ' new sign-in replaces WSClient in the meantime.
        Dim client As SignalRClient = SessionVariables.WSClient
        ' Stopped off the connection's own thread, which is the one raising this event.
        Task.Run(Sub() client?.SafeStop(True))
    End Sub

    ''' <summary>
    ''' The live connection was lost and every reconnection attempt failed; the add-in goes on
    ''' without it.
    ''' </summary>
    Private Sub OnMaxRetriesReached(sender As Object, e As RetryEventArgs)
        ' Only logs; the token and RequireInit are left alone, so queries keep using the existing
        ' login without a live connection.
        _logger.LogError("The live connection to the server was lost and could not be restored.")
    End Sub

    ''' <summary>
    ''' A non-empty token returns True at once, and a previous cancel returns False without
    ''' prompting. Otherwise a dialog sign-in (when a pre-init central point URL exists) or a server
    ''' check of the stored token runs, followed by eviction handling, optional resource reload, the
    ''' live connection and loading of security data.
    ''' </summary>
    Private Function IsAuthenticated() As Boolean
        Dim traceEvent As IDrataliaTraceEvent = Nothing
        Dim rc As Boolean = False

        ' This is the only sign-in cache: whatever clears the token (as the failed-eviction path
        ' below does) makes the next call go through the full flow again.
        If (GartaZosConfiguration.LoginToken.Length > 0) Then
            Return True
        End If
        ' Set only by the failure branch when the last error has an empty message, and reset on
        ' success, so one cancel suppresses prompts until a login succeeds.
        If _loginCanceled Then
            Return False
        End If
        Dim centralPointLogic As Cyrino.BusinessLogic.CentralPointBL = New Cyrino.BusinessLogic.CentralPointBL(SessionVariables.ServiceManager)
        ' Captured before the login, so a language change made in the dialog can be detected
        ' afterwards.
        Dim currentLanguage = SharedResourceManager.DefaultResourceCulture.Name
        ' The dialog is created on both branches because its Dispatcher and IsEvictionNeeded are
        ' read later, even when it is never shown.
        Dim loginDialog As LoginWPF.LoginWindow = New LoginWPF.LoginWindow(Nothing, String.Empty, String.Empty, String.Empty, _productID, String.Empty, String.Empty, String.Empty, String.Empty)
        Dim loginDispatcher = loginDialog.Dispatcher

        If (_preInitCentralPointUrl.Length > 0) Then
            _loginCanceled = False
            loginDialog.ShowDialog()
            rc = loginDialog.LoginSuccessful
            GartaZosConfiguration.LoginToken = loginDialog.LoginToken
            GartaZosConfiguration.Username = loginDialog.LoginUserName
            GartaZosConfiguration.CentralPointPath = loginDialog.CurrentCentralPoint.Path
            _loginCentralPoint = loginDialog.CurrentCentralPoint
            _loginDomain = loginDialog.LoginDomain
        Else
            ' No dialog on this branch: the stored token is checked against the server, and
            ' traceEvent carries any error into the failure branch.
            rc = centralPointLogic.GetCentralPointKey(_productID, GartaZosConfiguration.LoginToken, _loginCentralPoint, traceEvent)
        End If

        ' ExecuteEvictionFlow returns False when the user declines or the eviction call fails.
        ' Example: the user answers No, so LogoutConcurrentUser runs, the token is emptied and rc
        ' becomes False. traceEvent is still Nothing, so no message box appears and _loginCanceled
        ' stays False.
        If rc AndAlso ExecuteEvictionFlow(loginDialog.IsEvictionNeeded) = False Then
            Dim traceEvent2LogoutUnsavedWork As IDrataliaTraceEvent = Nothing
            ' A failed logout is logged only when it produced a trace event.
            If centralPointLogic.LogoutConcurrentUser(GartaZosConfiguration.LoginToken, False, traceEvent2LogoutUnsavedWork) = False AndAlso traceEvent2LogoutUnsavedWork IsNot Nothing Then
                LogError("IsAuthenticated2", traceEvent2LogoutUnsavedWork.GetAdvancedMessage)
            End If
            ' Clearing the token is what stops the early return at the top from treating this
            ' session as signed in.
            GartaZosConfiguration.LoginToken = String.Empty
            rc = False
        End If

        If rc Then
            ' A changed culture means the dialog switched language, so resources are reloaded and
            ' menus and toolbars are flagged for rebuilding.
            If currentLanguage <> SharedResourceManager.DefaultResourceCulture.Name Then
                Resources.LoadResourceFiles("", True)
                _reloadMenusAndToolbarsDueToLanguageChange = True
            End If

            ' The user name and path are taken from _loginCentralPoint on both branches,
            ' overwriting the values copied from the dialog.
            GartaZosConfiguration.Username = _loginCentralPoint.UserName
            GartaZosConfiguration.CentralPointPath = _loginCentralPoint.Path
            ' In distribution mode no live connection is opened.
            If DataHelper.IsDistribution = False Then InitializeSignalRClient(loginDispatcher, Session.SessionVariables.BrowserTabId, GartaZosConfiguration.LoginToken, _productID)

            Dim securityLogic As Security2BL = New Cyrino.BusinessLogic.Security2BL(Session.SessionVariables.ServiceManager)

            ' Process list, security-officer status and add-in permissions are cached in fields
            ' for the rest of the session.
            _availableProcessesForUser = securityLogic.GetProcessesAvailableToUser
            _isSecurityOfficer = securityLogic.IsSecurityOfficer(_isUserDomain)
            _permissions = centralPointLogic.GetAddinPermissions

            ' Reset so a later failed login can prompt again.
            _loginCanceled = False

            Return True
        Else
            ' An empty last error message is read as the cancel button; a non-empty one is shown
            ' to the user. With no errors nothing is shown and the cancel flag is unchanged, so
            ' the next call retries.
            If (Not traceEvent Is Nothing AndAlso traceEvent.Errors.Any) Then
                If traceEvent.Errors.Last.Message.Length = 0 Then
                    ' user clicked cancel button in login dialogue
                    _loginCanceled = True
                Else
                    Resources.MessageBox.Show(traceEvent.Errors.Last.Message, My.Application.Info.ProductName)
                End If
            End If


            Return False
        End If

    End Function

    ''' <summary>
    ''' isEvictionNeeded goes through CBool, so Nothing or False skips the flow and returns True.
    ''' When it is True, the user must confirm evicting the other session and the server call must
    ''' succeed; a No or a failure returns False.
    ''' </summary>
    Private Function ExecuteEvictionFlow(isEvictionNeeded As Object) As Boolean
        Dim traceEvent2PostConnect As IDrataliaTraceEvent = Nothing
        If CBool(isEvictionNeeded) Then
            If System.Windows.MessageBox.Show(SharedResourceManager.GetString("STR_FORCE_DISCONNECT_MSG"), SharedResourceManager.GetString("STR_WARNING"), System.Windows.MessageBoxButton.YesNo) = System.Windows.MessageBoxResult.No Then
                Return False
            End If

            If (New CentralPointBL(SessionVariables.ServiceManager)).PostConnectEviction(traceEvent2PostConnect) = False Then
                LogError("ExecuteEvictionFlow", traceEvent2PostConnect.GetAdvancedMessage)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Structured logging: the method name and message fill the named placeholders.
    ''' </summary>
    Private Sub LogError(methodName As String, errorMsg As String)
        _logger.LogError("{MethodName} : {Error}", methodName, errorMsg)
    End Sub

    ''' <summary>
    ''' Validates the environment and data source with the current token. profile and eventEntity
    ''' are passed by reference straight through, so the caller sees whatever the business call
    ''' sets.
    ''' </summary>
    Private Function SQLValidateDataSource(environmentId As String, dataSourceId As String, ByRef profile As IProfile, ByRef eventEntity As EventEntity) As Boolean
        Dim rc = (New CentralPointBL(SessionVariables.ServiceManager)).SQLValidateDataSource(GartaZosConfiguration.LoginToken, environmentId, dataSourceId, profile, eventEntity)
        Return rc
    End Function

    ''' <summary>
    ''' Joins the parts with "|". Example: central point "C1", process "P7", environment "E2",
    ''' measure "Amount", operation "Sum", empty list, values "X" and empty restrictions give
    ''' "C1|P7|E2|Amount|Sum||X||". Group-by dimensions and list ordering or distinct settings are
    ''' not part of the key.
    ''' </summary>
    Private Sub BuildKeys(ByRef fullQueryResultKey As String, measureToOperateOn As String, operation As String, dimensionList As String, catInfo As CatalogInfo, envInfo As EnvironmentInfo, sqlRestrictions As String, dimensionsValue As String)
        Dim sb As New StringBuilder

        sb.Append(_loginCentralPoint.ID)
        sb.Append("|" & catInfo.CatalogProcess.ProcessID)
        sb.Append("|" & envInfo.EnvironmentID)
        sb.Append("|" & measureToOperateOn)
        sb.Append("|" & operation)
        sb.Append("|" & dimensionList)
        sb.Append("|" & dimensionsValue)
        sb.Append("|" & sqlRestrictions)
        sb.Append("|" & sqlRestrictions)
        fullQueryResultKey = sb.ToString
    End Sub

    ''' <summary>
    ''' Forwards to the proxy when one exists and does nothing otherwise.
    ''' </summary>
    Public Function SetReportingTree(reportingTreeId As String)
        If Not _proxy Is Nothing Then
            _proxy.SetReportingTree(reportingTreeId)
        End If
    End Function

    ''' <summary>
    ''' Looks up the catalog and runs the parameters page for its process, which skips the dialog in
    ''' distribution mode.
    ''' </summary>
    Public Function SetProcessParameters(catalogProcessID As String, environmentKey As String)
        Dim catInfo As CatalogInfo = GetCatalog(catalogProcessID, environmentKey)
        PromptProcessParametersPage(environmentKey, catInfo.CatalogProcess)
    End Function

    ''' <summary>
    ''' Uses the manual prompt, which shows the dialog every time, whatever the once-per-process
    ''' tracking says.
    ''' </summary>
    Public Function SetStoredProcedure(catalogProcessID As String, environmentKey As String)
        Dim catInfo As CatalogInfo = GetCatalog(catalogProcessID, environmentKey)
        PromptProcessStoredProcedureManual(environmentKey, catInfo.CatalogProcess)
    End Function

    ''' <summary>
    ''' Same forwarding as SetReportingTree; without a proxy nothing happens.
    ''' </summary>
    Public Function SetCurrentReportingTree(reportingTree As String)
        If Not _proxy Is Nothing Then
            _proxy.SetReportingTree(reportingTree)
        End If
    End Function

    ''' <summary>
    ''' Returns a value or a cell error text. Failures map as follows: "#Connection!" or "#Central
    ''' Point!" when Init fails, "#Authentication!" or "#Environment!" when authentication fails,
    ''' "#Process!" for an unknown process, "#AuthenticationDS!" for a rejected data source, and
    ''' "#Error!" plus the message for exceptions.
    ''' </summary>
    Public Function DrataliaQuery(catalogProcessID As String, environmentKey As String, dimensionsForGroupBy As String, measureToOperateOn As String, operation As String, dimensionList As String, optionalOrderingSettingForList As Integer, optionalDistinctSettingForList As Boolean, dimensionsValue As String, decimalSeparator As String, forceRefresh As Boolean) As Object
        Dim userMessage As String = String.Empty, calculatedKey As String = String.Empty, calculatedFullKeyName As String = String.Empty
        Dim dataSourceEvent As EventEntity = Nothing
        Dim catInfo As CatalogInfo
        Dim envInfo As EnvironmentInfo
        Dim col As ColumnInfo = Nothing
        Dim result As Object
        Dim isValueList As Boolean = False

        ' Matching is case-insensitive through UCase. SUMREV, SUMDEBIT and SUMCREDIT become "Sum",
        ' DESCRIPTION becomes "Min" and DYNLIST becomes "List". "SUM" and any other value pass
        ' through with their original casing, so "sum" stays "sum" and yields a different cache
        ' key than "Sum".
        Select Case UCase(operation)
            Case "SUM"
            Case "SUMREV"
                operation = "Sum"
            Case "SUMDEBIT"
                operation = "Sum"
            Case "SUMCREDIT"
                operation = "Sum"
            Case "DESCRIPTION"
                operation = "Min"
            Case "DYNLIST"
                operation = "List"
        End Select

        ' _connectionFailed picks between the two Init error texts.
        If Not Init(False, True, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) Then
            If _connectionFailed Then
                Return "#Connection!"
            Else
                Return "#Central Point!"
            End If
        Else
            Try
                If IsAuthenticated2(String.Empty, String.Empty, String.Empty, String.Empty, True, "", "") Then
                    envInfo = _environmentList.Item(environmentKey)
                    If Not IsValidCatalogProcessID(catalogProcessID) Then
                        Return "#Process!"
                    Else
                        catInfo = GetCatalog(catalogProcessID, environmentKey)
                        ' Reset so SQLValidateDataSource fills a fresh profile; on an
                        ' already-validated pair it stays Nothing because it is not sent again.
                        _profile = Nothing
                        ' Pair keys are lower-cased "environment_datasource". For example, "ENV1"
                        ' with "DS_A" becomes "env1_ds_a". Once a pair has failed, every later
                        ' query for it returns this error without asking the server again.
                        If (_canceledEnvironmentDataSourceValidationPairs.Contains(envInfo.EnvironmentID.ToLower & "_" & catInfo.CatalogProcess.DataSourceID.ToLower())) Then
                            Return "#AuthenticationDS!"
                        End If
                        ' OrElse means the server validation runs only for pairs not yet validated
                        ' in this session.
                        If _validatedEnvironmentDataSourcePairs.Contains(envInfo.EnvironmentID.ToLower & "_" & catInfo.CatalogProcess.DataSourceID.ToLower()) OrElse SQLValidateDataSource(envInfo.EnvironmentID, catInfo.CatalogProcess.DataSourceID, _profile, dataSourceEvent) Then
                            If _validatedEnvironmentDataSourcePairs.Contains(envInfo.EnvironmentID.ToLower & "_" & catInfo.CatalogProcess.DataSourceID.ToLower()) = False Then
                                Dim setEnvironmentDataSourceProfileResultMessage As String = String.Empty
                                ' The profile is pushed to the proxy once per pair before the pair
                                ' is recorded; the result message is not inspected.
                                _proxy.SetEnvironmentDataSourceProfile(GartaZosConfiguration.LoginToken, envInfo.EnvironmentID, catInfo.CatalogProcess.DataSourceID, _profile, setEnvironmentDataSourceProfileResultMessage)
                                _validatedEnvironmentDataSourcePairs.Add(envInfo.EnvironmentID.ToLower & "_" & catInfo.CatalogProcess.DataSourceID.ToLower())
                            End If
                            ' Runs before the query, so the stored procedure's output exists when
                            ' data is read.
                            PromptProcessStoredProcedure(environmentKey, catInfo.CatalogProcess)
                            ' col stays Nothing when the lower-cased measure is not a process
                            ' column, which later turns off decimal conversion.
                            catInfo.CatalogProcess.ProcessColumnsDic.TryGetValue(measureToOperateOn.ToLower, col)
                            BuildKeys(calculatedFullKeyName, measureToOperateOn, operation, dimensionList, catInfo, envInfo, "", dimensionsValue)
                            ' The cache is read only without forceRefresh and written only on a
                            ' forced refresh. A plain call that misses queries the proxy but
                            ' stores nothing, while a forced call replaces the entry.
                            If (Not forceRefresh) AndAlso (_cacheLocal IsNot Nothing) AndAlso _cacheLocal.ContainsKey(calculatedFullKeyName) Then
                                result = _cacheLocal(calculatedFullKeyName)
                            Else
                                result = _proxy.Query(userMessage, _loginCentralPoint.ID, GartaZosConfiguration.LoginToken, catInfo.CatalogProcess.ProcessID, envInfo.EnvironmentID, dimensionsForGroupBy, measureToOperateOn, operation, dimensionList, optionalOrderingSettingForList, optionalDistinctSettingForList, dimensionsValue, forceRefresh)
                                If (forceRefresh = True) And (_cacheLocal IsNot Nothing) Then
                                    If _cacheLocal.ContainsKey(calculatedFullKeyName) Then
                                        Dim temp As String = Nothing
                                        _cacheLocal.TryRemove(calculatedFullKeyName, temp)
                                    End If
                                    _cacheLocal.TryAdd(calculatedFullKeyName, result)
                                End If
                            End If
                            ' Conversion is skipped for List and when the column is unknown.
                            ' Decimal, Float, Money and SmallMoney columns are always converted,
                            ' and Int columns only when the result text holds "." or ",". So "1,5"
                            ' is converted and "15" is not.
                            If ((operation.ToLower <> "list") And (col IsNot Nothing)) AndAlso ((col.ColumnType = SqlDbType.Int And (result.Contains(".") Or result.Contains(","))) Or col.ColumnType = SqlDbType.Decimal Or col.ColumnType = SqlDbType.Float Or col.ColumnType = SqlDbType.Money Or col.ColumnType = SqlDbType.SmallMoney) Then
                                isValueList = True
                            End If
                            If isValueList Then
                                result = ConversionFunctions.ConvertToProperDecimalSymbol(result, decimalSeparator)
                            End If
                            Return result
                        End If
                        ' A failed or canceled validation is remembered, so the check above
                        ' short-circuits for the rest of the session.
                        If _canceledEnvironmentDataSourceValidationPairs.Contains(envInfo.EnvironmentID.ToLower & "_" & catInfo.CatalogProcess.DataSourceID.ToLower()) = False Then
                            _canceledEnvironmentDataSourceValidationPairs.Add(envInfo.EnvironmentID.ToLower & "_" & catInfo.CatalogProcess.DataSourceID.ToLower())
                        End If
                        Return "#AuthenticationDS!"
                    End If
                Else
                    ' Authentication failure is reported as an environment error when the key is
                    ' unknown.
                    If _environmentList.ContainsKey(environmentKey) Then
                        Return "#Authentication!"
                    Else
                        Return "#Environment!"
                    End If
                End If
            Catch exc As Exception
                ' The exception message is appended so the cell itself shows the cause.
                _logger.LogError(exc, "Error in DrataliaQuery")
                Return "#Error!" & exc.Message
            End Try
        End If
    End Function

    ''' <summary>
    ''' Per ProcessID, _storedProceduresExecuted is True after a successful run or Ignore and False
    ''' otherwise. A cancel or failed execution therefore prompts again on the next query.
    ''' Distribution mode takes OK without showing the dialog.
    ''' </summary>
    Private Sub PromptProcessStoredProcedure(environmentKey As String, process As ProcessInfo)
        If Not process.ProcessStoredProcedure Is Nothing Then
            If Not _storedProceduresExecuted.ContainsKey(process.ProcessID) Then
                _storedProceduresExecuted.Add(process.ProcessID, False)
            End If

            If Not _storedProceduresExecuted(process.ProcessID) Then
                Dim processLogic As ProcessBL = New ProcessBL(SessionVariables.ServiceManager)
                ' Variables are resolved before the dialog so it shows current values.
                processLogic.ResolveStoredProcedureVariables(environmentKey, process.ProcessStoredProcedure)
                Dim spPrompt As New StoredProcedure(process, environmentKey, AddressOf ShowPromptForStoredProcedure)
                Dim promptResult As DialogResult = If(DataHelper.IsDistribution, DialogResult.OK, spPrompt.ShowDialog)

                If promptResult = DialogResult.OK Then
                    If processLogic.ExecuteProcessStoredProcedure(GartaZosConfiguration.LoginToken, environmentKey, process.ProcessID, process.ProcessStoredProcedure) Then
                        _storedProceduresExecuted(process.ProcessID) = True
                    Else
                        _storedProceduresExecuted(process.ProcessID) = False
                    End If
                ElseIf promptResult = DialogResult.Ignore Then
                    _storedProceduresExecuted(process.ProcessID) = True
                Else
                    _storedProceduresExecuted(process.ProcessID) = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the automatic path, this always shows the dialog. It neither reads nor updates
    ''' _storedProceduresExecuted, so the execution result is not recorded.
    ''' </summary>
    Private Sub PromptProcessStoredProcedureManual(environmentKey As String, process As ProcessInfo)
        If Not process.ProcessStoredProcedure Is Nothing Then
            Dim processLogic As ProcessBL = New ProcessBL(SessionVariables.ServiceManager)
            processLogic.ResolveStoredProcedureVariables(environmentKey, process.ProcessStoredProcedure)
            Dim spPrompt As New StoredProcedure(process, environmentKey, AddressOf ShowPromptForStoredProcedure)
            Dim promptResult As DialogResult = spPrompt.ShowDialog
            If promptResult = DialogResult.OK Then
                processLogic.ExecuteProcessStoredProcedure(GartaZosConfiguration.LoginToken, environmentKey, process.ProcessID, process.ProcessStoredProcedure)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Callback used by the stored procedure dialog for a prompt field. It maps the prompt to a
    ''' column, checks process and field access, then lets the user pick values in a multi-select
    ''' dialog whose comma-separated result is written back into targetCell.
    ''' </summary>
    Private Sub ShowPromptForStoredProcedure(promptId As String, process As ProcessInfo, envId As String, ByRef targetCell As DataGridViewCell)
        Dim completeColName As String = String.Empty

        ' The loop does not stop on a match, so the last column with this nickname wins. No match
        ' leaves the name empty and skips the field check.
        For Each column As ColumnInfo In process.ProcessColumns
            If column.PromptNickName = promptId Then
                completeColName = column.ColumnFullName_SourceAndField
            End If
        Next

        ' When Init fails the method returns silently.
        If Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) Then
            Try
                If IsAuthenticated() Then
                    Dim env As EnvironmentInfo = _environmentList(envId)
                    Dim userMessage As String = String.Empty
                    Dim userMessageForField As String = String.Empty
                    ' A non-empty availability string means access is denied; userMessage carries
                    ' text to show instead.
                    Dim processAvailability As String = IsProcessAvailableToUser(process.ProcessID, userMessage)
                    Dim fieldAvailability As String
                    If userMessage.Length > 0 Then
                        Resources.MessageBox.Show(userMessage, My.Application.Info.ProductName)
                        Exit Sub
                    End If
                    If completeColName.Length > 0 Then
                        ' The matched column's visible level decides field access.
                        fieldAvailability = IsFieldAvailableToUser(process.ProcessID, FindHelpers.FindColumnByName(process.ProcessColumns, completeColName.ToLower).ColumnVisibleLevel, userMessageForField)
                    Else
                        fieldAvailability = ""
                    End If
                    If userMessageForField.Length > 0 Then
                        Resources.MessageBox.Show(userMessageForField, My.Application.Info.ProductName)
                        ' shouldnt happen, because when this prompt comes via the Query, the columns 
                        ' we are looking at in filtering are always visible
                        Exit Sub
                    End If
                    If processAvailability.Length > 0 Or fieldAvailability.Length > 0 Then
                        Resources.MessageBox.Show(SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
                    Else
                        Using multiValuePrompt As New MultiSelectPromptDialog
                            multiValuePrompt.Title = promptId
                            ' The same locals are handed to GetPromptQAM and then to the dialog,
                            ' so any value the call leaves in them is what the dialog receives.
                            Dim localProcessId = process.ProcessID
                            Dim localProcessDataSourceId = process.DataSourceID
                            multiValuePrompt.PromptQAM = GetPromptQAM(envId, process.ProcessID, completeColName, localProcessId, localProcessDataSourceId)
                            multiValuePrompt.EnvInfo = env
                            multiValuePrompt.DisplayIdColumn = True
                            ' The cell's current comma-separated value preselects entries in the
                            ' dialog.
                            multiValuePrompt.SelectionsDelimited(",") = targetCell.Value
                            multiValuePrompt.ProcessID = localProcessId
                            multiValuePrompt.DataSourceID = localProcessDataSourceId
                            multiValuePrompt.LoginToken = GartaZosConfiguration.LoginToken
                            If multiValuePrompt.ShowDialog() = DialogResult.OK Then
                                targetCell.Value = multiValuePrompt.SelectionsDelimited(",")
                                ' The cell's error text is cleared only when the selection is
                                ' non-empty.
                                If Not String.IsNullOrEmpty(targetCell.Value) Then
                                    targetCell.ErrorText = String.Empty
                                End If
                            End If
                        End Using
                    End If
                Else
                    Resources.MessageBox.Show(SharedResourceManager.GetString("MSG_NO_AUTHORIZATION"), My.Application.Info.ProductName)
                End If
            Catch ex As Exception
                Resources.MessageBox.Show(ex.Message, My.Application.Info.ProductName)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shown only when the process has at least one parameter. In distribution mode OK is assumed
    ''' and the parameters are sent without a dialog.
    ''' </summary>
    Private Sub PromptProcessParametersPage(environmentKey As String, process As ProcessInfo)
        If Not process.ProcessParametersPage Is Nothing AndAlso process.ProcessParametersPage.Parameters.Count > 0 Then
            Dim processLogic As ProcessBL = New ProcessBL(SessionVariables.ServiceManager)
            processLogic.ResolveProcessParameterVariables(environmentKey, process.ProcessParametersPage)
            Dim ppPrompt As New ParametersPage(process, environmentKey)
            Dim promptResult As DialogResult = If(DataHelper.IsDistribution, DialogResult.OK, ppPrompt.ShowDialog())
            If promptResult = DialogResult.OK Then processLogic.SetProcessParameters(GartaZosConfiguration.LoginToken, process.ProcessParametersPage)
        End If
    End Sub

    ''' <summary>
    ''' Same as DrataliaQuery with empty dimensionList and dimensionsValue, so those parts of the
    ''' cache key stay empty.
    ''' </summary>
    Public Function DrataliaQueryX(catalogProcessID As String, environmentKey As String, dimensionsForGroupBy As String, measureToOperateOn As String, operation As String, optionalOrderingSettingForList As Integer, optionalDistinctSettingForList As Boolean, decimalSeparator As String, forceRefresh As Boolean) As String
        Return DrataliaQuery(catalogProcessID, environmentKey, dimensionsForGroupBy, measureToOperateOn, operation, "", optionalOrderingSettingForList, optionalDistinctSettingForList, "", decimalSeparator, forceRefresh)
    End Function

    ''' <summary>
    ''' An unknown, non-empty id triggers GetCatalog to load it, then membership is checked again.
    ''' An empty id is never loaded.
    ''' </summary>
    Private Function IsValidCatalogProcessID(catalogProcessId As String) As Boolean
        If Not (CatalogBL.Instance.Contains(catalogProcessId, "") = True) And (catalogProcessId <> String.Empty) Then
            GetCatalog(catalogProcessId, String.Empty)
        End If
        Return CatalogBL.Instance.Contains(catalogProcessId, "")
    End Function

    Private Function IsValidEnvironmentKey(environmentKey As String) As Boolean
        Return _environmentList.ContainsKey(environmentKey)
    End Function

    ''' <summary>
    ''' Returns an empty string when Init fails. Labels go inside CDATA and ids are inserted as they
    ''' are.
    ''' </summary>
    Public Function GetEnvironmentListAsXML() As String
        Dim environmentListXMl As StringBuilder
        If Not Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) Then Return String.Empty
        environmentListXMl = New StringBuilder
        environmentListXMl.AppendLine(Constants.XmlIso8859)
        environmentListXMl.AppendLine("<environments>")
        For Each environment As EnvironmentInfo In _environmentList.Values
            environmentListXMl.AppendLine("<environment id=""" & environment.EnvironmentID & """><![CDATA[" & environment.EnvironmentLabel & "]]></environment>")
        Next
        environmentListXMl.AppendLine("</environments>")
        Return environmentListXMl.ToString
    End Function

    ''' <summary>
    ''' An empty publish list lists every environment, otherwise only the published ids. An invalid
    ''' process or missing catalog gives an empty list, and userMessage is not used.
    ''' </summary>
    Friend Function GetEnvironmentListForProcess(catalogProcessId As String) As List(Of DictionaryEntry)

        Dim oneCat As New CatalogInfo
        Dim catList As New List(Of DictionaryEntry)
        Dim environmentsApplicableForFilteringList As List(Of String)
        Dim catalogRestricted As Boolean

        Dim userMessage As String

        If IsValidCatalogProcessID(catalogProcessId) Then
            oneCat = CatalogBL.Instance.GetSingleObject(catalogProcessId, userMessage)
            If Not oneCat Is Nothing Then
                environmentsApplicableForFilteringList = oneCat.CatalogEnvironmentPublishList
                If environmentsApplicableForFilteringList.Count = 0 Then catalogRestricted = True Else catalogRestricted = False
                For Each environment As EnvironmentInfo In _environmentList.Values
                    If catalogRestricted OrElse environmentsApplicableForFilteringList.Contains(environment.EnvironmentID) Then
                        catList.Add(New DictionaryEntry(environment.EnvironmentID, environment.EnvironmentLabel))
                    End If
                Next
            End If
        End If
        Return catList
    End Function

    ''' <summary>
    ''' Here labels are escaped with SecurityElement.Escape instead of being wrapped in CDATA.
    ''' </summary>
    Public Function GetEnvironmentListForProcessAsXML(catalogProcessID As String) As String
        Dim envListXMl As StringBuilder
        If Not Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) Then Return String.Empty
        envListXMl = New StringBuilder
        Dim envList As List(Of DictionaryEntry) = GetEnvironmentListForProcess(catalogProcessID)
        envListXMl.AppendLine(Constants.XmlIso8859)
        envListXMl.AppendLine("<environments>")
        For Each envEntry As DictionaryEntry In envList
            envListXMl.AppendLine("<environment id=""" & envEntry.Key.ToString & """>" & System.Security.SecurityElement.Escape(envEntry.Value.ToString) & "</environment>")
        Next
        envListXMl.AppendLine("</environments>")
        Return envListXMl.ToString
    End Function

    ''' <summary>
    ''' Only checks whether the catalog is already known, without loading it the way
    ''' IsValidCatalogProcessID does, so an unloaded process yields the unknown text.
    ''' </summary>
    Friend Function GetCatalogName(catalogProcessId As String) As String
        If CatalogBL.Instance.Contains(catalogProcessId, "") Then
            Dim selectedCatalog As CatalogInfo = GetCatalog(catalogProcessId, String.Empty)
            If Not selectedCatalog Is Nothing Then
                Return selectedCatalog.CatalogProcess.ProcessName
            Else
                Return SharedResourceManager.GetString("STR_UNKNOWN")
            End If
        Else
            Return SharedResourceManager.GetString("STR_UNKNOWN")
        End If
    End Function

    ''' <summary>
    ''' Unknown keys yield the localized unknown text rather than an exception.
    ''' </summary>
    Friend Function GetEnvironmentName(environmentKey As String) As String
        If _environmentList.ContainsKey(environmentKey) Then
            Return _environmentList(environmentKey).EnvironmentLabel
        Else
            Return SharedResourceManager.GetString("STR_UNKNOWN")
        End If
    End Function

End Class
