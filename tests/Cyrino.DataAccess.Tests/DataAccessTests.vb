Imports System.IO
Imports System.Windows.Forms
Imports BICoreModels.BusinessEntities
Imports BICoreModels.ServiceModels
Imports BICoreModels.ViewModels
Imports Cyrino.BusinessLogic
Imports Cyrino.DataAccess
Imports Cyrino.Info
Imports Excel.GartaZo
Imports Newtonsoft.Json.Linq
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the server stand-in with its data, where the budget process 102 gets 25,000 more rows so
''' that a query result comes in several batches of 10,000.
''' </summary>
Public Class BudgetServerFixture
    Inherits CentralPointServerFixture

    ''' <summary>
    ''' The path is kept in a Shared field because MyBase.New must be the constructor's first call
    ''' and can pass on only WriteBudgetData's return value. The constructor still needs the path
    ''' afterwards to delete the file.
    ''' </summary>
    Private Shared _dataFile As String

    ''' <summary>
    ''' The temporary data file is deleted as soon as the base constructor returns.
    ''' </summary>
    Public Sub New()
        MyBase.New(WriteBudgetData())
        File.Delete(_dataFile)
    End Sub

    Private Shared Function WriteBudgetData() As String
        Dim data = JObject.Parse(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "centralpoint.json")))
        ' "Rows" maps each process ID to its row array, and this is the array for budget process
        ' 102.
        Dim budget = CType(data("Rows")("102"), JArray)
        ' The added rows have accounts 7001 to 32000 and Planned "1". With the two rows already in
        ' the file, a budget query returns 25,002 rows, which is three batches of 10,000.
        For i = 1 To 25000
            budget.Add(New JObject From {{"B.Account", (7000 + i).ToString()}, {"B.Planned", "1"}})
        Next
        ' A GUID in "N" format gives each run its own file name in the temp folder.
        _dataFile = Path.Combine(Path.GetTempPath(), "centralpoint-" & Guid.NewGuid().ToString("N") & ".json")
        File.WriteAllText(_dataFile, data.ToString())
        Return _dataFile
    End Function
End Class

''' <summary>
''' xUnit builds one BudgetServerFixture for the whole class and passes it to each test's
''' constructor.
''' </summary>
Public Class DataAccessTests
    Implements IClassFixture(Of BudgetServerFixture)

    ''' <summary>
    ''' These user IDs are passed to the logic classes alongside the signed-in session.
    ''' </summary>
    Private Const Officer = "U1"
    Private Const Jdoe = "U2"

    Public Sub New(server As BudgetServerFixture)
        ' Every DAL keeps what it loaded for all instances; each test starts from the server.
        Call New ProcessDAL(Nothing).Reset()
        ' VB cannot begin a statement with New, hence Call. The instances exist only to reach
        ' caches that every instance shares.
        Call New EnvironmentBL(Nothing).ClearCache()
    End Sub

    ''' <summary>
    ''' Signs in through the server's login, as the login window does; the licence is refused but
    ''' the session is open.
    ''' </summary>
    Private Shared Sub SignIn(userName As String, password As String)
        Dim response = New DrataliaExcelAuthClient().AuthenticateWithRememberMe(New ConnectForExcelWithRememberMeRequest With {.CpPath = "DEMO", .User = userName, .Password = password})
        Assert.True(response.Result)
        ' Later calls in the tests take the session from this shared token.
        GartaZosConfiguration.LoginToken = response.AccessKey
    End Sub

    <Fact>
    Public Sub CatalogsOfAUserAreItsPublishedProcessesWithTheirColumns()
        SignIn("jdoe", "Plain#2024")
        Dim catalogs As New CatalogBL(Jdoe, Nothing)

        ' 103 is available to jdoe but not published for Excel; 102 is not available.
        Dim all = catalogs.GetAllObjects(String.Empty)
        Assert.Equal({"101"}, all.Select(Function(c) c.CatalogProcess.ProcessID))
        Assert.True(catalogs.Contains("101", ""))
        ' Contains is False for ENV1 until GetSingleObject has loaded 101 for that environment,
        ' after which it is True.
        Assert.False(catalogs.Contains("101", "ENV1"))

        Dim sales = catalogs.GetSingleObject("101", "ENV1")
        Assert.Equal("Sales analysis", sales.CatalogNickname)
        Assert.Equal(BICoreModels.DataSourceType.SQLSERVER, sales.DataSourceType)
        Assert.Equal({"Name", "Year", "Product"}, sales.CatalogPublishedDimensionColumns.Select(Function(c) c.ColumnName))
        Assert.Equal({"Amount", "Quantity"}, sales.CatalogPublishedMeasureColumns.Select(Function(c) c.ColumnName))
        Assert.Equal({"REGION", "YEAR"}, sales.CatalogParameters.Keys)
        Assert.True(catalogs.Contains("101", "ENV1"))
        ' A process the user cannot access gives Nothing rather than throwing.
        Assert.Null(catalogs.GetSingleObject("102", "ENV1"))
    End Sub

    <Fact>
    Public Sub EnvironmentsComeWithTheirDataSourcesAndStayUntilTheCacheIsCleared()
        SignIn("officer", "Officer#2024")
        Dim environments As New EnvironmentBL(Nothing)
        Assert.Equal({"ENV1", "ENV2"}, environments.GetAllObjects().Keys)
        Assert.Equal("Budget", environments.GetAllObjects()("ENV2").EnvironmentLabel)
        Dim budget = environments.GetAllEnvAndDataSource().Single(Function(e) e.ID = "ENV2")
        ' The keys are sorted before comparing, because dictionary order is not relied on here.
        Assert.Equal({"DS1", "DS2"}, budget.DataSources.Keys.OrderBy(Function(k) k))
        Assert.Equal(BICoreModels.DataSourceType.ORACLE, budget.DataSources("DS2").DataSourceType)

        ' Another user still sees the lists kept for the first until they are cleared.
        SignIn("jdoe", "Plain#2024")
        ' This is still 2 even though U2 is now signed in: the environment list kept for U1 is
        ' shared and still in the cache.
        Assert.Equal(2, New EnvironmentBL(Nothing).GetAllObjects().Count)
        environments.ClearCache()
        ' Once the cache is cleared, the list is reloaded for U2, who sees only ENV1.
        Assert.Equal({"ENV1"}, New EnvironmentBL(Nothing).GetAllObjects().Keys)
    End Sub

    <Fact>
    Public Sub ProcessIsFilledWithItsColumnsAndItsPromptWithTheDataSourceSql()
        SignIn("jdoe", "Plain#2024")
        Dim process = New ProcessBL(Nothing).GetSingleObject("101")
        Assert.Equal({"Name", "Year", "Product", "Amount", "Quantity"}, process.ProcessColumns.Select(Function(c) c.ColumnName))
        Dim region = process.ProcessColumns(0)
        Assert.Equal("REGIONS", region.PromptNickName)
        Assert.Equal(SqlDbType.NVarChar, region.ColumnType)
        Assert.Equal("Sales Amount", process.ProcessColumns(3).ColumnDescriptiveName)
        Assert.Equal(SqlDbType.Float, process.ProcessColumns(3).ColumnType)
        Assert.Equal("usp_RefreshSales", process.ProcessStoredProcedure.Name)

        ' The prompt is looked up by the column's PromptNickName within one environment.
        Dim prompt = New CatalogBL(Jdoe, Nothing).GetPrompt(region.PromptNickName, "ENV1")
        Assert.Equal("103", prompt.PromptProcessID)
        Assert.Equal("R_Name", prompt.PromptColumnName)
        Assert.True(prompt.PromptDistinct)
        ' Prompt columns are named as "[source].[field]".
        Assert.Equal({"[R].[Code]", "[R].[Name]"}, prompt.PromptColumns.Select(Function(c) c.ColumnFullName_SourceAndField))
        Assert.Contains("REGION", prompt.PromptSQLFrom)
    End Sub

    <Fact>
    Public Sub BestSliceIsTheSmallestThatHoldsTheLevelsAsked()
        SignIn("officer", "Officer#2024")
        Dim slices = New SliceControllerBL(Nothing).GetAllObjectsAsList("CUBE1", GartaZosConfiguration.LoginToken)
        Assert.Equal({1L, 2L}, slices.Select(Function(s) s.SLICEID))

        ' Slice 1 holds levels 126 to 128, slice 2 levels 127 and 128.
        Dim levels = Function(level As Integer) SliceControllerInfo.ConvertBinaryStringToHex(New String("0"c, level - 1) & "1" & New String("0"c, 128 - level))
        ' Both slices hold level 128, and slice 2 wins because it holds fewer levels.
        Assert.Equal(2, SliceControllerBL.GetBestSLICEID(levels(128), slices.ToArray()))
        ' Only slice 1 holds level 126.
        Assert.Equal(1, SliceControllerBL.GetBestSLICEID(levels(126), slices.ToArray()))
        ' No slice holds level 1, so the result is -1.
        Assert.Equal(-1, SliceControllerBL.GetBestSLICEID(levels(1), slices.ToArray()))
    End Sub

    <Fact>
    Public Sub StoredProcedureRunsWithItsGlobalVariablesResolvedForTheEnvironment()
        SignIn("officer", "Officer#2024")
        Dim logic As New ProcessBL(Nothing)
        Dim procedure = logic.GetSingleObject("101").ProcessStoredProcedure
        ' Parameter defaults are replaced by the values of ENV2's global variables.
        logic.ResolveStoredProcedureVariables("ENV2", procedure)
        Assert.Equal({"2025", "East"}, procedure.Parameters.Select(Function(p) p.DefaultValue))

        ' The environment comes before the process, as the add-in passes them.
        Assert.True(logic.ExecuteProcessStoredProcedure(GartaZosConfiguration.LoginToken, "ENV2", "101", procedure))
        ' Process 102 has no such procedure.
        Assert.False(logic.ExecuteProcessStoredProcedure(GartaZosConfiguration.LoginToken, "ENV2", "102", procedure))
    End Sub

    <Fact>
    Public Sub ProcessParametersAreSavedAndComeBackAsTheDefaults()
        SignIn("jdoe", "Plain#2024")
        Dim logic As New ProcessBL(Nothing)
        Dim page = logic.GetSingleObject("101").ProcessParametersPage
        ' ENV1's variables resolve the single parameter's default.
        logic.ResolveProcessParameterVariables("ENV1", page)
        Assert.Equal("2024", page.Parameters.Single().DefaultValue)

        page.Parameters.Single().DefaultValue = "2030"
        Assert.True(logic.SetProcessParameters(GartaZosConfiguration.LoginToken, page))
        ' The process is dropped from the shared DAL cache, so the next GetSingleObject reloads it
        ' from the server and proves the new default was saved.
        Call New ProcessDAL(Nothing).Reset()
        Assert.Equal("2030", logic.GetSingleObject("101").ProcessParametersPage.Parameters.Single().DefaultValue)
    End Sub

    ''' <summary>
    ''' This asks for process 102 in ENV2 with a field for every column, giving two columns, as the
    ''' next test expects.
    ''' </summary>
    Private Shared Function BudgetQuery() As QueryAggregateModel
        Dim model As New QueryAggregateModel With {.ProcessId = "102", .EnvId = "ENV2"}
        For Each column In New ProcessBL(Nothing).GetSingleObject("102").ProcessColumns
            model.Fields.Add(New QueryFieldModel(column.FieldKeyInScript, Nothing))
        Next
        Return model
    End Function

    <Fact>
    Public Sub QueryResultIsReadInBatchesAndTheLoadingScreenStopsIt()
        SignIn("officer", "Officer#2024")
        ' This overload returns every row in one response.
        Dim response = New DataAccessBL(Nothing).ExecuteQueryAggregateModelQuery(BudgetQuery())
        Assert.True(response.ExcelQueryInitializeResult)
        Assert.Equal(2, response.MetaData.Count)
        Assert.Equal(25002, response.Data.Data.Count)
        Assert.Equal({"6000", "1200"}, response.Data.Data(0))

        ' Stop is clicked on the loading screen while the first batch is added.
        Dim rows = 0
        Dim metaData As List(Of Dratalia.DBProviders.Abstractions.BISqlColumnMetaData) = Nothing
        ' In this overload, the first callback receives the column metadata and the second
        ' receives each batch of rows while the loading screen is shown.
        Dim result = New DataAccessBL(Nothing).ExecuteQueryAggregateModelQuery(True, BudgetQuery(), Sub(m) metaData = m,
            Sub(batch)
                rows += batch.Count
                ' The loading screen is found by its form name. Single throws if there is none or
                ' more than one.
                Dim screen = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = "fLoadingScreen")
                ' Invoke runs the click on the thread that owns the loading screen.
                screen.Invoke(Sub() CType(screen.Controls.Find("BtnCancel", True)(0), Button).PerformClick())
            End Sub)
        ' A stopped query returns Nothing. The metadata has already arrived, and only the first
        ' 10,000-row batch was delivered.
        Assert.Null(result)
        Assert.Equal(2, metaData.Count)
        Assert.Equal(10000, rows)
    End Sub

    <Fact>
    Public Sub SecurityGivesTheUsersLevelAndRestrictionAndRefusesOtherProcesses()
        SignIn("jdoe", "Plain#2024")
        Dim security As New Security2BL(Nothing)
        ' Process 103 is available to U2 even though the catalog list leaves it out.
        Assert.Equal({"101", "103"}, security.GetProcessesAvailableToUser())
        Assert.Equal(3, security.GetProcessDisplayLevel("101"))
        Assert.Equal("[S].[Amount] >= 0", security.GetProcessSQLRestrictions("101", Jdoe))
        Assert.False(security.IsSecurityOfficer(False))
        ' For a process outside the user's list, GetProcessDisplayLevel throws instead of
        ' returning a level.
        Assert.Throws(Of Exception)(Function() security.GetProcessDisplayLevel("102"))
    End Sub

    <Fact>
    Public Sub AddinPermissionsAreTheFixedListAndSilentSignInIsRefusedByTheLicence()
        SignIn("jdoe", "Plain#2024")
        Dim centralPoint As New CentralPointBL(Nothing)
        Dim permissions = centralPoint.GetAddinPermissions()
        ' The permission list always holds these 21 names, whichever user is signed in.
        Assert.Equal(21, permissions.Count)
        Assert.True(permissions("FORMULA_WIZARD"))
        Assert.False(permissions("PIVOT_TABLE"))

        ' The password is right, but the server's licence answer refuses the product.
        Dim token As String = Nothing
        Dim cp As CentralPointEntityForExcelAddIn = Nothing
        Dim traceEvent As BICoreModels.Interfaces.IDrataliaTraceEvent = Nothing
        ' The call fails while token stays Nothing, and exactly one error, naming LicenseStatus,
        ' is reported through traceEvent.
        Assert.False(centralPoint.GetCentralPointKeySilent("0895", "DEMO", "", "jdoe", "Plain#2024", token, cp, traceEvent))
        Assert.Null(token)
        Assert.Contains("LicenseStatus", traceEvent.Errors.Single().Message)
    End Sub

    <Fact>
    Public Sub SingleSignOnConfigurationAndUserAreReadBeforeSignIn()
        ' With the token cleared, these calls run without a signed-in session.
        GartaZosConfiguration.LoginToken = String.Empty
        Dim auth As New AuthBL(Nothing)
        Assert.IsType(Of Saml2ServiceViewModel)(auth.GetAuthServiceConfigAnonymously("DEMO", "SSO1"))
        Assert.Equal("jdoe", auth.GetAuthServiceUserNameAnonymously("DEMO", "SSO1", "jane.doe@idp.example.com"))
        ' An unknown service ID gives Nothing.
        Assert.Null(auth.GetAuthServiceConfigAnonymously("DEMO", "NOPE"))
    End Sub

End Class
