' Answers catalog questions for the add-in and returns most answers as strings: dimension names
' mapped to descriptive names, XML for processes, process fields, slices and views, a mobile
' viewer URL, and the resolved SQL of a process with a composed WHERE clause. GetPromptQAM instead
' builds a query model for a dimension's prompt. Most public entry points call Init and
' IsAuthenticated first. On failure they return an empty string, Nothing or a
' "#Error!"/"#Authentication!" marker, while GetPromptQAM logs and rethrows. The methods share the
' class fields _environmentList, _appLinksList and the per-process _sqlRestrictions cache, and
' read catalogs through the CatalogBL singleton. Keys missing from _environmentList make its Item
' lookups throw.
Imports System.IO
Imports Microsoft.Office.Interop
Imports Cyrino.Info
Imports Cyrino.BusinessLogic
Imports System.Text
Imports Cyrino.Prompt
Imports System.Web
Imports BICoreModels.BusinessEntities
Imports System.Linq
Imports Cyrino.Info.Helper
Imports Microsoft.Extensions.Logging
Imports Cyrino.Excel.Service
Imports Dratalia.Interfaces
Imports Cyrino.Basics
Imports Excel.GartaZo
Imports DBProviders.Abstractions

Partial Public Class Functions

#Region "Members"

#Region "Methods"

    'Replace dimension names with the corresponing Restrict Dimension name(if the corresponing Restrict Dimension exists)
    Public Function GetDimensionNames(dimensionCommaDelimitedList As String, catalogProcessId As String, environmentKey As String) As String
        'Localize dimensions list for relational processes
        Dim dimensions() As Info.ColumnInfo = Nothing

        'Used to localize dimensions for relational processes
        If (CatalogBL.Instance.Contains(catalogProcessId, environmentKey) And _environmentList.ContainsKey(environmentKey)) Then
            ' Dimensions are looked up only when the catalog holds the process and the environment
            ' is known; otherwise dimensions stays Nothing and the input is returned unchanged
            ' below.
            dimensions = Me.GetDimensionsList(catalogProcessId, environmentKey)
        End If

        Dim returnDimensionList As String = String.Empty
        Dim dimensionList As New List(Of String)

        If dimensions Is Nothing Then
            Return dimensionCommaDelimitedList
        Else

            ' The not-operator symbol is removed from the whole string before splitting on commas,
            ' and the pieces are not trimmed. The Join that follows is an inner join compared in
            ' lower case, so names with no matching column are dropped and the output keeps the
            ' input order. For example, "a.X,b.Y" where only a.X matches gives just a.X's
            ' descriptive name.
            dimensionList = New List(Of String)(dimensionCommaDelimitedList.Replace(GetNotLogicalOperatorSymbol(), "").Split(","))

            'Adds Restrict dimension names
            returnDimensionList = String.Join(",", dimensionList.Join(dimensions, Function(x) x.ToLower(), Function(y) y.ColumnFullName_SourceAndField.ToLower(), Function(x, y) y.ColumnDescriptiveName))


            ' When no input name matches, the result is an empty string rather than the original
            ' list.
            If returnDimensionList.Length > 0 Then
                Return returnDimensionList
            Else
                Return String.Empty
            End If
        End If

    End Function

    ''' <summary>
    ''' Replaces the whole app-links list with a fresh load. GetProcessViewList emits views only
    ''' while this list is not Nothing.
    ''' </summary>
    Private Sub FillAppLinksList()
        _appLinksList.Clear()
        Dim aAppLinksBL As New AppLinksBL(Session.SessionVariables.ServiceManager)
        _appLinksList = aAppLinksBL.GetAllObjects()
    End Sub

    Public Sub FillCatalogList()
        ' The returned list is not used here.
        CatalogBL.Instance.GetAllObjects(String.Empty)
    End Sub

    ''' <summary>
    ''' Returns whatever the catalog singleton returns for the pair; callers test the result for
    ''' Nothing before using it.
    ''' </summary>
    Private Function GetCatalog(processId As String, environmentKey As String) As CatalogInfo
        Return CatalogBL.Instance.GetSingleObject(processId, environmentKey)
    End Function

    Private Sub FillEnvironmentList()
        _environmentList.Clear()
        ' If the business layer returns Nothing, the field keeps the cleared dictionary instead of
        ' becoming Nothing, so later ContainsKey and Item calls still have an object to act on.
        Dim envList As Dictionary(Of String, EnvironmentInfo) = New EnvironmentBL(Session.SessionVariables.ServiceManager).GetAllObjects()
        If envList IsNot Nothing Then _environmentList = envList
    End Sub


    Public Function GetCatalogListAsXML() As String

        ' Initialization failure yields an empty string, not an empty XML document.
        If Not Me.Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) Then
            Return String.Empty
        End If

        Dim sb As StringBuilder = New StringBuilder()

        ' The XML declaration constant comes first, then the root element.
        sb.AppendLine(Constants.XmlIso8859)
        sb.AppendLine("<processes>")

        Dim _catalogDictionary As List(Of CatalogInfo) = CatalogBL.Instance.GetAllObjects(String.Empty)

        For Each o As CatalogInfo In _catalogDictionary
            ' Only the process name is escaped. Process id, cube id and cube version are written
            ' as they are, giving for example <process id="12" cubeId="3" cubeVersion =
            ' "0">Sales</process>.
            sb.AppendLine("<process id=""" & o.CatalogProcess.ProcessID & """ cubeId=""" & o.CatalogProcess.ProcessCube.CubeID & """ cubeVersion = """ & o.CatalogProcess.ProcessCube.Version & """>" & System.Security.SecurityElement.Escape(o.CatalogProcess.ProcessName) & "</process>")
        Next

        sb.AppendLine("</processes>")

        Return sb.ToString()

    End Function

    ''' <summary>
    ''' The &lt;processFields&gt; root is always returned, even when an id is empty or the catalog
    ''' is not found; in those cases it has no children. No XML declaration is written here.
    ''' </summary>
    Public Function GetAllProcessFields(processID As String, environmentID As String) As String
        Dim rString As New StringBuilder
        rString.AppendLine("<processFields>")

        If Not String.IsNullOrEmpty(processID) AndAlso Not String.IsNullOrEmpty(environmentID) Then
            If GetCatalog(processID, environmentID) IsNot Nothing Then

                Dim measures As Info.ColumnInfo() = GetMeasuresList(processID, environmentID)
                Dim dimensions As Info.ColumnInfo() = GetDimensionsList(processID, environmentID)

                If measures IsNot Nothing Then
                    rString.AppendLine("<measures>")
                    For Each m As Info.ColumnInfo In measures
                        ' The descriptive name sits in CDATA, so markup characters in it need no
                        ' escaping. Promptable is the Boolean's ToString, "True" or "False".
                        rString.AppendLine("<measure><details id=""" & m.ColumnFullName_SourceAndField & """><![CDATA[" & m.ColumnDescriptiveName & "]]></details><promptable>" & m.IsPromptable.ToString & "</promptable></measure>")
                    Next
                    rString.AppendLine("</measures>")
                End If
                If dimensions IsNot Nothing Then
                    rString.AppendLine("<dimensions>")
                    For Each d As Info.ColumnInfo In dimensions
                        rString.AppendLine("<dimension><details id=""" & d.ColumnFullName_SourceAndField & """><![CDATA[" & d.ColumnDescriptiveName & "]]></details><promptable>" & d.IsPromptable.ToString & "</promptable></dimension>")
                    Next
                    rString.AppendLine("</dimensions>")
                End If

            End If
        End If
        rString.AppendLine("</processFields>")
        Return rString.ToString
    End Function

    ''' <summary>
    ''' A cube version of 0 reads slices through the slice controller with the login token. Any
    ''' other version reads them by cube id through SliceBL. Both branches write the same element
    ''' shape.
    ''' </summary>
    Public Function GetSliceListAsXml(cubeId As String, cubeVersion As Integer) As String

        Dim rString As New StringBuilder
        rString.AppendLine("<slices>")

        If cubeVersion = 0 Then
            Dim slicesListForCube As List(Of Info.SliceControllerInfo) = _slcBL.GetAllObjectsAsList(cubeId, GartaZosConfiguration.LoginToken, False, False)

            For Each slice As Info.SliceControllerInfo In slicesListForCube
                rString.AppendLine("<slice id=""" & slice.SLICEID & """ description=""" & System.Security.SecurityElement.Escape(slice.Description) & """ isMainSlice=""" & slice.MainSlice & """></slice>")
            Next
        Else
            Dim slicesBL As New SliceBL(Session.SessionVariables.ServiceManager)
            ' The result is kept in the _slicesForCube field, so it reflects the last cube queried
            ' through this branch.
            _slicesForCube = slicesBL.GetAllSliceByCubeId(cubeId)

            For Each slice As ORMModels.ViewModels.SliceViewModel In _slicesForCube
                rString.AppendLine("<slice id=""" & slice.ID & """ description=""" & System.Security.SecurityElement.Escape(slice.Description) & """ isMainSlice=""" & slice.IsMainSlice & """></slice>")
            Next
        End If

        rString.AppendLine("</slices>")

        Return rString.ToString
    End Function

    ''' <summary>
    ''' Caches the user's SQL restrictions per process id. The first call for an id asks Security2BL
    ''' for the logged-in user, and later calls reuse the cached value, including an empty one. When
    ''' the lookup throws, nothing is cached, errorMessage is filled from the shared resource text,
    ''' and an empty string is returned.
    ''' </summary>
    Private Function GetSQLRestrictionsOfUserToProcess(processId As Integer, ByRef errorMessage As String) As String
        Dim sqlRestrictions As String = String.Empty

        Try
            If Not Me._sqlRestrictions.TryGetValue(processId, sqlRestrictions) Then
                sqlRestrictions = New Security2BL(Session.SessionVariables.ServiceManager).GetProcessSQLRestrictions(CStr(processId), Me._loginUserId)
                Me._sqlRestrictions.Add(processId, sqlRestrictions)
            End If

            Return sqlRestrictions

        Catch ex As Exception
            errorMessage = Dratalia.SharedResources.SharedResourceManager.GetString("MSG_ERR_DESCRIPTION", "", "", False, "GetSQLRestrictionsOfUserToProcess; " & ex.Message, "")
            _logger.LogError(ex, "Error in GetSQLRestrictionsOfUserToProcess")
            Return String.Empty

        End Try
    End Function

    ''' <summary>
    ''' Builds a query model that selects a dimension's prompt columns, with ordering and grouping.
    ''' The prompt's process and data source ids are passed back through the ByRef parameters.
    ''' Failures throw, unlike the string-returning methods.
    ''' </summary>
    Public Function GetPromptQAM(environmentKey As String, catalogProcessID As String, dimensionID As String, ByRef promptProcessID As String, ByRef promptDatasourceID As String) As BICoreModels.BusinessEntities.QueryAggregateModel
        If Not Me.Init(False, False, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) Then
            Throw New Exception("Not initialized")
        End If

        Try

            If Me.IsAuthenticated() Then
                Dim process As CatalogInfo = Me.GetCatalog(catalogProcessID, environmentKey)
                ' Item throws when the environment key is unknown; the Try logs the exception and
                ' rethrows it.
                Dim environment As EnvironmentInfo = _environmentList.Item(environmentKey)

                If process IsNot Nothing Then
                    Dim str As New StringBuilder
                    ' load process if necessary

                    Dim prompt As PromptInfo
                    ' The dimension id is lower-cased before the column search in the process's
                    ' published dimension columns.
                    Dim catalogDimension As ColumnInfo = FindHelpers.FindColumnByName(process.CatalogPublishedDimensionColumns, dimensionID.ToLower)

                    ' An empty prompt column name means the prompt is not loaded yet. It is
                    ' fetched by nickname and stored on the column object, so the next call on
                    ' that same object skips the lookup.
                    If catalogDimension.ColumnPrompt.PromptColumnName = String.Empty Then
                        catalogDimension.ColumnPrompt = CatalogBL.Instance.GetPrompt(catalogDimension.PromptNickName, environmentKey)
                    End If
                    prompt = catalogDimension.ColumnPrompt

                    promptProcessID = prompt.PromptProcessID
                    promptDatasourceID = prompt.PromptDatasourceID

                    Dim promptList() As String = prompt.PromptColumns.Select(Function(c) c.ColumnFullName_SourceAndField).ToArray
                    Dim distinct As Boolean = prompt.PromptDistinct


                    Dim queryModel As QueryAggregateModel

                    queryModel = New QueryAggregateModel With {
                        .EnvId = environmentKey,
                        .ParentProcessId = catalogProcessID,
                        .ProcessId = prompt.PromptProcessID,
                        .Distinct = distinct,
                        .Top = Nothing
                                            }

                    ' There is one field per prompt column, in prompt-column order, keyed by
                    ' FieldKeyInScript.
                    queryModel.Fields = prompt.PromptColumns.Select(Function(c) New QueryFieldModel(c.FieldKeyInScript, Nothing)).ToList()

                    For Each column As ColumnInfo In prompt.PromptColumns
                        ' Columns whose sort order is the enum's default value are skipped. Desc
                        ' becomes a descending order, and any other value keeps the direction
                        ' enum's default value.
                        If column.SortOrderForPrompt = Nothing Then Continue For
                        Dim direction As BICoreModels.QueryOrderByDirection = Nothing
                        If column.SortOrderForPrompt = BICoreModels.SortOrder.Desc Then
                            direction = BICoreModels.QueryOrderByDirection.Descending
                        End If
                        queryModel.OrderBy.Add(New BICoreModels.BusinessEntities.QueryOrderByModel(direction, column.FieldKeyInScript, Nothing))
                    Next
                    ' Grouping on every prompt column is added only when the prompt asks for
                    ' group-by and is not already distinct.
                    If prompt.PromptGroupBy And prompt.PromptDistinct = False Then
                        queryModel.GroupBy = prompt.PromptColumns.Select(Function(c) c.FieldKeyInScript).ToList()
                    End If
                    Return queryModel
                Else
                    ' Both marker exceptions are caught below, logged and rethrown to the caller.
                    Throw New Exception("#Authorization!Process")
                End If
            Else
                Throw New Exception("#Authentication!")
            End If

        Catch ex As Exception
            _logger.LogError(ex, "Error in GetPromptQAM")
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty string, when Init fails. It returns an empty string when the
    ''' user is not authenticated.
    ''' </summary>
    Public Function GetProcessViewList(catalogProcessID As String, dataEntryOnly As Boolean) As String
        Dim bl As New BusinessLogic.ProcessBL(Session.SessionVariables.ServiceManager)

        If Not Me.Init Then
            Return Nothing
        End If

        Try

            If Me.IsAuthenticated Then
                Dim str As New StringBuilder
                str.AppendLine(Constants.XmlIso8859)
                str.AppendLine("<views>")

                Dim views As List(Of BICoreModels.BusinessEntities.ViewEntity) = bl.GetProcessViews(catalogProcessID)

                Dim type As String
                ' With no views, or with no app-links list loaded, only an empty <views> element
                ' is returned.
                If (views IsNot Nothing AndAlso views.Count <> 0) AndAlso (_appLinksList IsNot Nothing) Then

                    For Each view As BICoreModels.BusinessEntities.ViewEntity In views
                        ' With dataEntryOnly set, only views in worksheet edit mode pass.
                        If ((dataEntryOnly = False) OrElse (view.WorksheetEditMode = True)) Then
                            Select Case view.ViewType
                                ' Developer views map to "none" and are left out; every other type
                                ' is written by its enum name.
                                Case BICoreModels.CommandCenterTypeView.DeveloperView : type = "none"
                                Case Else : type = view.ViewType.ToString
                            End Select
                            If type <> "none" Then
                                ' AppendLine puts a line break right after "<Id>", and the rest of
                                ' the element is appended without breaks. A view with id 7 yields
                                ' "<view><Id>", a newline, then
                                ' "7</Id><Description></Description><Type>…</Type></view>".
                                ' Description is always empty.
                                str.AppendLine("<view><Id>")
                                str.Append(view.ViewId)
                                str.Append("</Id><Description>")
                                str.Append("")
                                str.Append("</Description><Type>")
                                str.Append(type)
                                str.Append("</Type></view>")
                            End If
                        End If
                    Next

                End If

                str.AppendLine("</views>")
                Return str.ToString
            Else
                Return String.Empty
            End If

        Catch ex As Exception
            _logger.LogError(ex, "Error in GetProcessViews")
            ' Errors come back as "#Error!" followed by the exception message, not as an
            ' exception.
            Return "#Error!" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Builds the standalone viewer URL that opens one view with a filter. Without a login central
    ''' point, the empty viewerUrl is returned.
    ''' </summary>
    Public Function GetMobileViewUri(processId As String, viewId As String, sqlWhere As String, envId As String) As String

        Dim sbURI As New StringBuilder()
        Dim viewerUrl As String = String.Empty

        If _loginCentralPoint IsNot Nothing Then
            Dim cpBL As New CentralPointBL(Session.SessionVariables.ServiceManager)

            sbURI.Append(cpBL.GetViewerURL(_loginCentralPoint))
            ' An empty viewer URL from the central point produces an error marker naming the
            ' central point.
            If sbURI.Length = 0 Then
                Return "#Error! DrataliaMobile URL not found on central point " & _loginCentralPoint.ShortDescription
            End If

            ' The path is appended directly to the viewer URL, with no separator added.
            sbURI.Append("StandAlone/index?CP=")

            ' CP is the CRC32 hash of the lower-cased central point path, URL-encoded. The token,
            ' environment, view and process ids that follow are appended without encoding.
            sbURI.Append(HttpUtility.UrlEncode(CRC32Hashing.CRC32.GetCrc32Hash(_loginCentralPoint.Path.ToLower)))
            sbURI.Append("&T=")
            sbURI.Append(GartaZosConfiguration.LoginToken)
            sbURI.Append("&EnvId=")
            sbURI.Append(envId)
            sbURI.Append("&VID=")
            sbURI.Append(viewId)
            sbURI.Append("&PID=")
            sbURI.Append(processId)
            sbURI.Append("&X=true")

            ' URL Parameters
            sbURI.Append("&F=")
            ' Line breaks become spaces, and UrlEncode turns spaces into '+'. The quote and
            ' parentheses, which UrlEncode leaves as they are, are then percent-encoded. The loop
            ' collapses runs of '+' into one. For example, "Region = 'N'  AND (x)" becomes
            ' "Region+%3d+%27N%27+AND+%28x%29". A literal '+' in the filter is already %2b, so the
            ' loop does not touch it.
            Dim filters As String = HttpUtility.UrlEncode(sqlWhere.Replace(vbCrLf, " "))
            filters = filters.Replace("'", "%27").Replace("(", "%28").Replace(")", "%29")
            Do While filters.Contains("++")
                filters = filters.Replace("++", "+")
            Loop
            sbURI.Append(filters)
            sbURI.Append("&OpeningAction=OpenView")
            Return sbURI.ToString
        Else
            Return viewerUrl
        End If
    End Function

    ''' <summary>
    ''' Opens the browser window with the URL, the optional calling range and formula, the user's
    ''' documents folder and the IsSage flag.
    ''' </summary>
    Public Sub LoadChromiumBrowser(url As String, Optional callerRange As Microsoft.Office.Interop.Excel.Range = Nothing, Optional dataEntryFormula As String = Nothing)
        Dim localFoldersManager = Session.SessionVariables.ServiceManager.GetService(Of ILocalDirectoriesManager)()
        ChromiumBrowser.CBrowser.LoadBrowser(url, callerRange, dataEntryFormula, localFoldersManager.MyDocumentsDirectory(), Session.SessionVariables.IsSage)
    End Sub

    Public Function isChromiumBrowserUp() As Boolean
        Return ChromiumBrowser.CBrowser.isOpened
    End Function

    ''' <summary>
    ''' Produces the full SQL of a catalog process. It finds the process's data source, splits off a
    ''' trailing reporting-tree node, and picks a slice for cube processes when none is given. It
    ''' then composes the WHERE clause from the process filter, the user restrictions, the
    ''' reporting-tree clause and the dimension values, and lets ProcessBL resolve the final SQL.
    ''' Any exception becomes an "#Error!" string.
    ''' </summary>
    Public Function GetProcessSQLWhere(environmentKey As String, catalogProcessId As String, SLICEID As String, dimensionList As String, dimensionsValue As String, Optional includeRestrictions As Boolean = True, Optional wrapFieldsWithBrackets As Boolean = True) As String
        Dim ProcessBLInstance As New Cyrino.BusinessLogic.ProcessBL(Session.SessionVariables.ServiceManager)
        Dim EnvironmentBLInstance As New Cyrino.BusinessLogic.EnvironmentBL(Session.SessionVariables.ServiceManager)
        Dim processInstance As New Cyrino.Info.ProcessInfo
        Dim errorMessage As String = String.Empty
        Dim ConnectionStrings As List(Of EnvironmentEntity) = New List(Of EnvironmentEntity)
        If Not Me.Init Then
            Return String.Empty
        End If

        Try

            If Me.IsAuthenticated Then

                ' selected state (SLICEID)
                Dim catalog = CatalogBL.Instance.
                    GetSingleObject(catalogProcessId, environmentKey)
                ' When the catalog is not found, reading CatalogProcess throws, and the Catch
                ' turns that into an "#Error!" result.
                processInstance = catalog.CatalogProcess

                Dim dataSource As BICoreModels.BusinessEntities.DataSourceEntity


                ConnectionStrings = EnvironmentBLInstance.GetAllEnvAndDataSource()

                ' Takes the first environment whose ID matches and which holds the process's data
                ' source id. dataSource is used later for the WHERE passage and the MySQL check.
                For Each env As BICoreModels.BusinessEntities.EnvironmentEntity In ConnectionStrings
                    If (env.ID = environmentKey AndAlso env.DataSources.ContainsKey(processInstance.DataSourceID)) Then
                        dataSource = DirectCast(env.DataSources(processInstance.DataSourceID), BICoreModels.BusinessEntities.DataSourceEntity)
                        Exit For
                    End If
                Next

                Dim prefix As String = String.Empty
                ' The code treats the last comma entry and the last "!@!" value as the
                ' reporting-tree node. With list "a.X,%ReportingTreeNode%" and values
                ' "North!@!Node7", prefix is "Node7", the list becomes "a.X" and the values become
                ' "North". With no separator, the whole value is the prefix and both lists are
                ' emptied.
                If dimensionList.Contains("%ReportingTreeNode%") = True Then
                    prefix = If(dimensionsValue.Contains("!@!"), dimensionsValue.Substring(dimensionsValue.LastIndexOf("!@!") + 3), dimensionsValue)
                    If dimensionsValue.Contains("!@!") = False Then
                        dimensionList = String.Empty
                        dimensionsValue = String.Empty
                    Else
                        dimensionList = dimensionList.Substring(0, dimensionList.LastIndexOf(","c))
                        dimensionsValue = dimensionsValue.Substring(0, dimensionsValue.LastIndexOf("!@!"))
                    End If
                End If


                ' For a cube process without a slice id, a 128-character bit string is built with
                ' one position per cube level. The best matching slice is then chosen from all of
                ' the cube's slices.
                If processInstance.IsCube And String.IsNullOrEmpty(SLICEID) = True Then
                    Dim cubeInfo As CubeInfo = New CubeBL(Session.SessionVariables.ServiceManager).GetSingleObject(processInstance.ProcessCube.CubeID, GartaZosConfiguration.LoginToken)
                    Dim allSlicesForCube As List(Of SliceControllerInfo) = (New SliceControllerBL(Session.SessionVariables.ServiceManager).
                        GetAllObjectsAsList(processInstance.ProcessCube.CubeID, GartaZosConfiguration.LoginToken))
                    ' Splitting on both comma and space yields empty pieces for ", " pairs; those
                    ' are skipped by the length check below.
                    Dim dimensions As String() = dimensionList.Split(", ".ToCharArray())

                    Dim sb As New System.Text.StringBuilder
                    sb.Append("0"c, 128)
                    Dim bitBinaryString As String = sb.ToString()

                    For Each dimension As String In dimensions
                        If dimension.Length > 0 Then
                            Dim splittedDuColon As String() = dimension.Split(".".ToCharArray)

                            ' The part after the first dot of a name such as "src.Region" keys the
                            ' cube's dimensions. LevelOrder is 1-based and has to lie within 1 to
                            ' 128 for the Substring calls.
                            Dim LevelOrder As Integer = cubeInfo.Dimensions(splittedDuColon(1)).LevelOrder
                            ' Sets the character at position LevelOrder to '1'. Dimensions at
                            ' levels 1 and 3 give "101" followed by 125 zeros.
                            bitBinaryString = bitBinaryString.Substring(0, LevelOrder - 1) & "1" & bitBinaryString.Substring(LevelOrder)
                        End If
                    Next

                    ' The bit string is converted to hex before the best slice is chosen.
                    SLICEID = SliceControllerBL.GetBestSLICEID(SliceControllerInfo.ConvertBinaryStringToHex(bitBinaryString), allSlicesForCube.ToArray).ToString

                End If

                If processInstance IsNot Nothing Then

                    Dim originalSql As String = processInstance.ProcessSQLSelect
                    Dim sqlRestrictions As String
                    ' The string process id is converted implicitly to the Integer parameter.
                    ' Restrictions are fetched even when not included, but their error only stops
                    ' the method when includeRestrictions is True.
                    sqlRestrictions = Me.GetSQLRestrictionsOfUserToProcess(catalogProcessId, errorMessage)
                    If includeRestrictions AndAlso Not String.IsNullOrEmpty(errorMessage) Then
                        Return "#Error!" & errorMessage
                    End If

                    If SLICEID <> String.Empty Then
                        _slcBL.GetSelectedDimensions(CLng(SLICEID), processInstance.ProcessCube.CubeID, GartaZosConfiguration.LoginToken)
                    End If

                    Dim SQLwhere As New StringBuilder
                    Dim flagFirst As Boolean = False
                    ' Normalizes operator spacing. For example, "Region='N'" and "Region ='N'"
                    ' both become "Region = 'N'", and "Amount>=0" becomes "Amount >= 0".
                    sqlRestrictions = RegularExpressions.Regex.Replace(sqlRestrictions, " ?([<>!]?=) ?", " $1 ")
                    ' The regex above does not cover "<>", so it is respaced separately: "a<>1"
                    ' and "a <> 1" both become "a <> 1". The "In(" replacement below is
                    ' case-sensitive.
                    sqlRestrictions = sqlRestrictions.Replace(" <>", "<>").Replace("<> ", "<>").Replace("<>", " <> ")
                    sqlRestrictions = sqlRestrictions.Replace("In(", "In (")


                    ' With includeRestrictions False, neither the process's own WHERE nor the
                    ' restrictions are added. Otherwise the process filter comes first and
                    ' restrictions are ANDed in parentheses: "Year = 2020" with "Region = 'N'"
                    ' gives "Year = 2020 And (Region = 'N')". flagFirst records that text exists,
                    ' so later parts are prefixed with AND.
                    If includeRestrictions Then
                        If processInstance.ProcessSQLWhere.Length > 0 Then
                            SQLwhere.Append(processInstance.ProcessSQLWhere)
                            flagFirst = True

                            If Len(sqlRestrictions) > 0 Then
                                SQLwhere.Append(" And (" & sqlRestrictions & ")")
                            End If
                        ElseIf Len(sqlRestrictions) > 0 Then
                            SQLwhere.Append("(" & sqlRestrictions & ")")
                            flagFirst = True
                        End If
                    End If


                    Dim catalogInfo As CatalogInfo = Nothing
                    Dim whereClauseFromReportingTreeNodes As String = String.Empty
                    ' Fills catalogInfo, which the reporting-tree clause, the dimension dictionary
                    ' and the WHERE passage all use.
                    CentralPointAppBlock.Instance.TryGetCatalog(catalogProcessId, catalogInfo, environmentKey)
                    If (prefix <> "") Then
                        ' A reporting-tree clause is requested only when a node prefix was split
                        ' off above.
                        whereClauseFromReportingTreeNodes = _proxy.GetReportingTreeNodeWhereClause(prefix, catalogInfo, _environmentList.Item(environmentKey))
                    End If
                    If Not String.IsNullOrEmpty(whereClauseFromReportingTreeNodes) Then
                        If flagFirst Then
                            SQLwhere.Append(" and " & whereClauseFromReportingTreeNodes)
                        Else
                            SQLwhere.Append(whereClauseFromReportingTreeNodes)
                            flagFirst = True
                        End If
                    End If

                    Dim dimensionsForProcess As New Dictionary(Of String, ExcelFormulaParamInfo)
                    Dim ii As Integer = 0
                    Dim separator As Integer = 0
                    ' Looks for the lowest character code from 0 up that does not occur in the
                    ' values and swaps every "!@!" for it, so the values can be split on a single
                    ' character. For example, "North!@!2020" becomes "North", Chr(0), "2020",
                    ' which splits into "North" and "2020".
                    Do
                        If Not dimensionsValue.Contains(Chr(ii)) Then
                            dimensionsValue = dimensionsValue.Replace("!@!", Chr(ii))
                            separator = ii
                            Exit Do
                        End If
                        ii = ii + 1
                    Loop While ii <= 126
                    ' Names are split with empty entries removed, while values keep theirs. The
                    ' two arrays are passed in parallel, so an empty value still occupies its
                    ' position.
                    dimensionsForProcess = Me.BuildDimensionsAndValuesDictionary(catalogInfo, dimensionList.Split(",".ToCharArray(), StringSplitOptions.RemoveEmptyEntries), dimensionsValue.Split(Chr(separator)))

                    Dim SQLWherePasage As String = String.Empty
                    ' The dimension filter text is built from the dictionary for this data source,
                    ' with brackets around fields when wrapFieldsWithBrackets is set.
                    SQLWherePasage = Me.GetSqlWhereClause(catalogInfo, dimensionsForProcess, dataSource, wrapFieldsWithBrackets)

                    If SQLWherePasage <> String.Empty Then
                        If flagFirst Then
                            SQLwhere.Append(" AND " & SQLWherePasage)

                        Else
                            SQLwhere.Append(SQLWherePasage)
                            flagFirst = True

                        End If
                    End If

                    'Return Process SQL here
                    Dim sql As String
                    ' ProcessBL merges the composed WHERE text into the process's resolved SQL.
                    sql = ProcessBLInstance.GetProcessSqlStringResolved(GartaZosConfiguration.LoginToken, catalogProcessId, environmentKey, SQLwhere.ToString)
                    ' For MySQL data sources, every comma in the resolved SQL outside quoted
                    ' literals gets a trailing space.
                    If dataSource.DataSourceType = BICoreModels.DataSourceType.MySQL Then
                        ' The lookahead accepts a comma only when an even number of quotes follows
                        ' it up to the end, meaning the comma is outside a literal. "a,b,'x,y'"
                        ' becomes "a, b, 'x,y'".
                        sql = System.Text.RegularExpressions.Regex.Replace(sql, ",(?=(?:[^']*'[^']*')*[^']*$)", ", ")
                    End If
                    Return sql
                Else
                    ' This marker is returned only when the catalog gave no process object.
                    Return "Invalid Process ID"
                End If
            Else
                ' Unauthenticated calls return this marker instead of SQL.
                Return "#Authentication!"
            End If

        Catch ex As Exception
            _logger.LogError(ex, "Error in GetProcessSQL")
            ' Any failure, including missing catalog, environment or data source entries, returns
            ' "#Error!" with the exception message after logging.
            Return "#Error!" & ex.Message
        End Try
    End Function


#End Region

#End Region

End Class
