/*
 * Exercises the GartaZo web clients against the central point server started by
 * CentralPointServerFixture. The tests cover login and token checks, process metadata and SQL
 * text, batched aggregate queries and cancellation, environments, reporting trees and views, and
 * password change. Each test first logs in through Login, which stores the access key in the
 * static GartaZosConfiguration.LoginToken. The other clients send that token with their calls, as
 * the 401 for a bogus token shows.
 */
using System.Collections.Generic;
using System.Linq;
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.ServiceModels;
using Shared.Objects;
using Xunit;

namespace Excel.GartaZo.Tests
{
    /// <summary>
    /// The GartaZo clients against the running server stand-in. The tests share the static
    /// session of GartaZosConfiguration, so they stay in this one class and run one after another.
    /// </summary>
    public class GartaZoClientTests : IClassFixture<CentralPointServerFixture>
    {
        private readonly DrataliaExcelAuthClient _auth = new DrataliaExcelAuthClient();
        private readonly DrataliaExcelCentralPointClient _centralPoint = new DrataliaExcelCentralPointClient();
        private readonly DrataliaExcelProcessClient _process = new DrataliaExcelProcessClient();
        private readonly DrataliaExcelDataAccessClient _dataAccess = new DrataliaExcelDataAccessClient();

        /// <summary>
        /// The fixture is not used here; implementing IClassFixture is what makes xUnit start the
        /// server once for the class.
        /// </summary>
        public GartaZoClientTests(CentralPointServerFixture server)
        {
        }

        private ConnectForExcelWithRememberMeResponse Login(string user, string password)
        {
            var response = _auth.AuthenticateWithRememberMe(new ConnectForExcelWithRememberMeRequest { CpPath = "DEMO", User = user, Password = password, ProductId = "0812" });
            // A refused login has no key, so the token becomes empty rather than null, and the
            // previous test's token is replaced either way.
            GartaZosConfiguration.LoginToken = response.AccessKey ?? string.Empty;
            return response;
        }

        [Fact]
        public void LoginOpensASessionWhileTheLicenceRefuses()
        {
            var login = Login("jdoe", "Plain#2024");

            // Result reports an open session even though the licence check failed. Token checks
            // and AscertainConnection still work while CanIUseTheProduct says no.
            Assert.True(login.Result);
            Assert.Equal(LoginErrorType.LicenseError, login.LoginStatus);
            Assert.NotEqual(LicenseErrorType.None, login.LicenseStatus);
            Assert.True(_auth.IsTokenValid(new IsTokenValidForExcelAddInRequest(login.AccessKey, "jdoe")).Result);
            // The same token is refused when it is checked against a different user.
            Assert.False(_auth.IsTokenValid(new IsTokenValidForExcelAddInRequest(login.AccessKey, "officer")).Result);
            Assert.False(_centralPoint.CanIUseTheProduct(false).CanIUseTheProductResult);
            var connection = _centralPoint.AscertainConnection();
            Assert.Equal("jdoe", connection.UserEntity.UserName);
            Assert.Equal("DEMO", connection.CentralPointForExcelAddIn.Path);
        }

        [Fact]
        public void WrongPasswordAndUnknownTokenAreRefused()
        {
            var login = Login("jdoe", "wrong");
            Assert.False(login.Result);
            Assert.Null(login.AccessKey);
            Assert.Equal(LoginErrorType.IncorrectPassword, login.LoginStatus);

            GartaZosConfiguration.LoginToken = "not-a-token";
            var refused = Assert.Throws<ApiException>(() => _centralPoint.AscertainConnection());
            Assert.Equal(401, refused.StatusCode);
            Assert.True(GartaZosConfiguration.RequireInit);
        }

        [Fact]
        public void ProcessMetadataAndSqlTextComeFromTheProcessDefinition()
        {
            Login("jdoe", "Plain#2024");

            var catalogs = new DrataliaExcelSecurityClient().GetProcessesAvailableToUserAndPublishedForExcel("U2").Processes;
            // User U2's list holds processes 101 and 103, the second unpublished. 102 is absent,
            // and GetProcess refuses it below.
            Assert.Equal(new[] { 101, 103 }, catalogs.Select(p => p.ProcessID));
            Assert.Equal(new[] { true, false }, catalogs.Select(p => p.Published));
            var process = _process.GetProcess("ENV1", "101", false);
            Assert.Equal(DataSourceType.SQLSERVER, process.DSType);
            Assert.Equal("R_Name", process.Process.Fields[0].FieldKeyInScript);
            Assert.False(_process.GetProcess("ENV1", "102", false).GetProcessResult);

            // GetProcessFrom keeps the @LIB_ placeholder before each table name. The resolved SQL
            // below has dbo. in its place and the caller's condition appended in parentheses after
            // where.
            Assert.Equal("@LIB_[SALES] [S] LEFT JOIN @LIB_[REGION] [R] ON  [S].[RegionCode] = [R].[Code]",
                _process.GetProcessFrom("101", DataSourceType.SQLSERVER, FieldDelimiter.Brackets).GetProcessFromResult);
            var sql = _process.GetProcessSqlStringResolved(new GetProcessSqlStringResolvedRequest(GartaZosConfiguration.LoginToken, "101", "ENV1", "[R].[Name] = 'East'")).GetProcessSqlStringResolvedResult;
            Assert.StartsWith("select [R].[Name],[S].[Year],[S].[Product],[S].[Amount],[S].[Quantity] from dbo.[SALES] [S] left join dbo.[REGION] [R] on [S].[RegionCode]=[R].[Code]", sql);
            Assert.EndsWith(" where ([R].[Name] = 'East')", sql);
            Assert.Equal("2024", _process.GetVariableValue("ENV1", "@@CURRENT_YEAR").VariableValue);
        }

        [Fact]
        public void AggregateQueryWithFilterAndGroupByIsReadInTwoBatches()
        {
            Login("jdoe", "Plain#2024");
            // Asks for the sum of amount and the distinct count of product per region name, for
            // one year and without North, ordered by region name.
            var model = new QueryAggregateModel
            {
                EnvId = "ENV1",
                ProcessId = "101",
                GroupBy = { "R_Name" },
                Fields =
                {
                    new QueryFieldModel("S_Amount", new QueryAggregationModel { Aggregator = "sum" }),
                    new QueryFieldModel("S_Product", new QueryAggregationModel { Aggregator = "count", IsDistinct = true }),
                },
                OrderBy = { new QueryOrderByModel(QueryOrderByDirection.Ascending, "R_Name", null) },
                RootFilterGroup = new QueryFilterModel
                {
                    Type = QueryFilterType.Group,
                    GroupType = QueryFilterGroupType.And,
                    Children = new List<QueryFilterModel>
                    {
                        new QueryFilterModel { Type = QueryFilterType.Filter, FieldKeyInScript = "S_Year", Operator = "equal", Values = new List<string> { "2024" } },
                        new QueryFilterModel { Type = QueryFilterType.Filter, FieldKeyInScript = "R_Name", Operator = "notInList", Values = new List<string> { "North" } },
                    },
                },
            };

            // With 1 as the second argument each batch carries a single row, so the two matching
            // regions arrive in two batches.
            var first = _dataAccess.ExcelQueryInitialize(new ExcelQueryInitializeRequest(model, 1));
            Assert.True(first.ExcelQueryInitializeResult);
            // Result column names are the table alias, two underscores and the field key, as in
            // R__R_Name.
            Assert.Equal(new[] { "R__R_Name", "S__S_Amount", "S__S_Product" }, first.MetaData.Select(m => m.ColumnName));
            Assert.Equal(new[] { "East", "150", "2" }, first.Data.Data.Single());
            Assert.True(first.Data.HasMoreData);

            // The RequestToken from the first reply fetches the next batch, and HasMoreData false
            // marks the end.
            var second = _dataAccess.ExcelQueryNextBatch(new ExcelQueryNextBatchRequest(first.RequestToken)).Data;
            Assert.Equal(new[] { "West", "200", "1" }, second.Data.Single());
            Assert.False(second.HasMoreData);
        }

        [Fact]
        public void CancelledQueryHandsOutNoMoreRows()
        {
            Login("jdoe", "Plain#2024");
            // This query has no EnvId and no aggregation: the plain amount column, at two rows per
            // batch, still leaves rows after the first batch.
            var model = new QueryAggregateModel { ProcessId = "101", Fields = { new QueryFieldModel("S_Amount", null) } };

            var first = _dataAccess.ExcelQueryInitialize(new ExcelQueryInitializeRequest(model, 2));
            Assert.True(first.Data.HasMoreData);
            Assert.True(_dataAccess.ExcelQueryCancelBatchAsync(new ExcelQueryCancelBatchRequest(first.RequestToken)).Result.ExcelQueryCancelBatchResult);
            // After cancelling, the next-batch call answers with WasCancelled and no rows instead
            // of failing.
            var next = _dataAccess.ExcelQueryNextBatchAsync(new ExcelQueryNextBatchRequest(first.RequestToken)).Result.Data;
            Assert.True(next.WasCancelled);
            Assert.Empty(next.Data);
        }

        [Fact]
        public void EnvironmentsReportingTreesAndViewsFollowTheUsersRights()
        {
            Login("jdoe", "Plain#2024");

            var environment = new DrataliaExcelEnvironmentClient().LoadUserAuthorizedEnvironments().Environments.Single();
            Assert.Equal("ENV1", environment.ID);
            // The environment's data source comes without its Profile.
            Assert.Null(((DataSourceEntity)environment.DataSources["DS1"]).Profile);
            var trees = new DrataliaExcelReportingTreeClient();
            Assert.Equal("RT1", trees.GetAllReportingTrees().ReportingTreeList.Single().Id);
            Assert.Equal(new[] { "N1", "N2", "N3" }, trees.GetReportingTreeNodes("RT1").ReportingTreeNodes.Select(n => n.Id));
            // Only RT1 is listed for this user, and asking for RT2's nodes is refused.
            Assert.False(trees.GetReportingTreeNodes("RT2").GetReportingTreeNodesResult);
            Assert.Equal("V1", new DrataliaExcelViewClient().LoadDrataliaViewsByProcess("101").LoadDrataliaViewsByProcessResult.Single().ViewId);
        }

        [Fact]
        public void ChangedPasswordIsTheOneThatLogsIn()
        {
            Login("officer", "Officer#2024");
            var security = new DrataliaExcelSecurityClient();

            // The old password must match before the change is accepted.
            Assert.False(security.ChangePassword(new ChangePasswordRequest(GartaZosConfiguration.LoginToken, "officer", "wrong", "New#2025")).ChangePasswordResult);
            Assert.True(security.ChangePassword(new ChangePasswordRequest(GartaZosConfiguration.LoginToken, "officer", "Officer#2024", "New#2025")).ChangePasswordResult);

            // After the change only the new password logs in.
            Assert.False(Login("officer", "Officer#2024").Result);
            Assert.True(Login("officer", "New#2025").Result);
        }
    }
}
