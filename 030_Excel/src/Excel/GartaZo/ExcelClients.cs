/*
 * Gives the Excel add-in typed calls to the web server, grouped by server controller. Every public
 * method builds or takes a request object and hands it to Post or PostAsync. The compiler supplies
 * the caller's method name, which, stripped of Async, becomes the URL segment after the controller
 * fixed by each client's constructor. All clients share one HttpClient and one set of JSON
 * settings, and they read the login token and base URL from GartaZosConfiguration on every call,
 * so a change to either applies from the next call on.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Runtime.CompilerServices;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.ServiceModels;
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;

namespace Excel.GartaZo
{
    /// <summary>
    /// What every client does: posts the request object as JSON to api/{controller}/{method} on
    /// GartaZosConfiguration.BaseURL with the session's token as bearer, and reads the response
    /// object back. Values the 024 classes declare as interfaces or object travel with their type
    /// name. A non-success answer is raised as ApiException; a refused token also sets RequireInit.
    /// </summary>
    public abstract class GartaZoClientBase
    {
        /// <summary>
        /// One HttpClient serves every client instance and thread, so connections are reused across
        /// controllers. Nothing here sets its timeout or default headers, so each request carries
        /// its own Authorization header and the HttpClient default timeout applies.
        /// </summary>
        private static readonly HttpClient Http = new HttpClient();

        /// <summary>
        /// The same settings write the request and read the response, so both directions agree on
        /// type names. With TypeNameHandling.Auto, a $type entry is written only where a value's
        /// runtime type differs from its declared type, and ModelTypesBinder is the binder that
        /// maps those names to and from types.
        /// </summary>
        internal static readonly JsonSerializerSettings JsonSettings = new JsonSerializerSettings
        {
            TypeNameHandling = TypeNameHandling.Auto,
            SerializationBinder = new ModelTypesBinder(),
        };

        /// <summary>
        /// Controller segment of the URL, such as CentralPoint or Auth, set once by the subclass
        /// constructor and never changed afterward.
        /// </summary>
        private readonly string _controller;

        protected GartaZoClientBase(string controller)
        {
            _controller = controller;
        }

        /// <summary>
        /// Read again on every use. Both the request objects built in the subclasses and the bearer
        /// header take the value current at the moment of the call, not the value at construction.
        /// </summary>
        protected static string Token => GartaZosConfiguration.LoginToken;

        /// <summary>
        /// Blocking entry point used by the synchronous client methods. CallerMemberName fills
        /// method with the caller's name, e.g. CanIUseTheProduct, so the sync and async variants of
        /// one call reach the same endpoint. Passing method explicitly overrides that name.
        /// </summary>
        protected T Post<T>(object request, [CallerMemberName] string method = null)
        {
            // Runs the async path with no cancellation and waits for it. GetAwaiter().GetResult()
            // rethrows ApiException itself rather than wrapping it in an AggregateException, so
            // callers can catch it directly.
            return PostAsync<T>(request, CancellationToken.None, method).GetAwaiter().GetResult();
        }

        /// <summary>
        /// Does the actual round trip, building the URL, header and body fresh for each call. The
        /// response body is read in full as a string before the status is checked, so an error body
        /// is available to the exception.
        /// </summary>
        protected async Task<T> PostAsync<T>(object request, CancellationToken cancellationToken, [CallerMemberName] string method = null)
        {
            // Turns a name such as CanIUseTheProductAsync into CanIUseTheProduct, so the endpoint
            // never carries the suffix; a name from the sync path passes through unchanged.
            // Renaming a client method therefore changes the URL it calls.
            if (method.EndsWith("Async"))
                method = method.Substring(0, method.Length - "Async".Length);

            // Resolves api/{controller}/{method} against BaseURL by standard URI rules. If BaseURL
            // ends with a slash its whole path is kept; otherwise its last path segment is
            // replaced. BaseURL must be an absolute URI, or the Uri constructor throws.
            using (var message = new HttpRequestMessage(HttpMethod.Post, new Uri(new Uri(GartaZosConfiguration.BaseURL), "api/" + _controller + "/" + method)))
            {
                // With no token, the request goes out with no Authorization header at all rather
                // than an empty bearer value.
                if (!string.IsNullOrEmpty(Token))
                    message.Headers.Authorization = new AuthenticationHeaderValue("Bearer", Token);
                // A null request, as sent by GetSessionInfo or PostConnectEviction, serializes to
                // the JSON literal null, so the server still receives a JSON body.
                message.Content = new StringContent(JsonConvert.SerializeObject(request, JsonSettings), Encoding.UTF8, "application/json");

                // The cancellation token reaches only SendAsync; once the response has arrived,
                // reading the body is not cancellable here. ConfigureAwait(false) stops the
                // continuation from resuming on the caller's captured context.
                using (var response = await Http.SendAsync(message, cancellationToken).ConfigureAwait(false))
                {
                    // A response with no content gives a null body, which ApiException shows as
                    // (null) in its message.
                    var body = response.Content == null ? null : await response.Content.ReadAsStringAsync().ConfigureAwait(false);
                    if (!response.IsSuccessStatusCode)
                    {
                        // A 401 marks the session as needing initialization again, and this is set
                        // before the exception is thrown. Any other failure status leaves
                        // RequireInit as it was.
                        if (response.StatusCode == System.Net.HttpStatusCode.Unauthorized)
                            GartaZosConfiguration.RequireInit = true;
                        // The message states the numeric status, e.g. 500. ApiException then
                        // appends at most the first 512 characters of the body and keeps the whole
                        // body in Response.
                        throw new ApiException("The HTTP status code of the response was not expected (" + (int)response.StatusCode + ").", (int)response.StatusCode, body);
                    }
                    try
                    {
                        // Only JsonException is caught and wrapped. A body that is the JSON
                        // literal null deserializes to default(T) and is returned with no error,
                        // so callers may receive null.
                        return JsonConvert.DeserializeObject<T>(body, JsonSettings);
                    }
                    catch (JsonException ex)
                    {
                        // The status kept here is a success code, since failures were thrown
                        // earlier. The raw body and the JsonException, kept as the inner
                        // exception, show what could not be read.
                        throw new ApiException("Could not deserialize the response body.", (int)response.StatusCode, body, ex);
                    }
                }
            }
        }
    }

    /// <summary>
    /// Calls under api/CentralPoint. Methods with plain arguments wrap them together with the
    /// current Token in a request object. PostConnectEviction and GetSessionInfo send a null body
    /// and carry the session only in the bearer header.
    /// </summary>
    public class DrataliaExcelCentralPointClient : GartaZoClientBase, IDrataliaExcelCentralPointClient
    {
        public DrataliaExcelCentralPointClient() : base("CentralPoint") { }

        /// <summary>
        /// initOnly is passed through unchanged inside the request. This method and
        /// CanIUseTheProductAsync both post to CanIUseTheProduct.
        /// </summary>
        public CanIUseTheProductResponse CanIUseTheProduct(bool initOnly) => Post<CanIUseTheProductResponse>(new CanIUseTheProductRequest(Token, initOnly));
        public Task<CanIUseTheProductResponse> CanIUseTheProductAsync(bool initOnly, CancellationToken cancellationToken = default) => PostAsync<CanIUseTheProductResponse>(new CanIUseTheProductRequest(Token, initOnly), cancellationToken);
        /// <summary>
        /// Posts to AscertainConnection, the C# method name, not to the name of its request type,
        /// because the URL always follows the calling method's name.
        /// </summary>
        public AscertainConnectionForExcelAddInResponse AscertainConnection() => Post<AscertainConnectionForExcelAddInResponse>(new AscertainConnectionForExcelAddInRequest(Token));
        public Task<AscertainConnectionForExcelAddInResponse> AscertainConnectionAsync(CancellationToken cancellationToken = default) => PostAsync<AscertainConnectionForExcelAddInResponse>(new AscertainConnectionForExcelAddInRequest(Token), cancellationToken);
        /// <summary>
        /// The endpoint is PostConnectEviction, spelled as the method is named, not as its response
        /// type PostConnectionEvictionResponse.
        /// </summary>
        public PostConnectionEvictionResponse PostConnectEviction() => Post<PostConnectionEvictionResponse>(null);
        public Task<PostConnectionEvictionResponse> PostConnectEvictionAsync(CancellationToken cancellationToken = default) => PostAsync<PostConnectionEvictionResponse>(null, cancellationToken);
        /// <summary>
        /// Despite the response type's name, the endpoint is GetSessionInfo.
        /// </summary>
        public DrataliaVersionInfoResponse GetSessionInfo() => Post<DrataliaVersionInfoResponse>(null);
        public Task<DrataliaVersionInfoResponse> GetSessionInfoAsync(CancellationToken cancellationToken = default) => PostAsync<DrataliaVersionInfoResponse>(null, cancellationToken);
    }

    /// <summary>
    /// Calls under api/Auth. Most take a request the caller builds and send it unchanged. When
    /// LoginToken is empty they go out with no Authorization header.
    /// </summary>
    public class DrataliaExcelAuthClient : GartaZoClientBase, IDrataliaExcelAuthClient
    {
        public DrataliaExcelAuthClient() : base("Auth") { }

        public ConnectForExcelAddInResponse Authenticate(ConnectForExcelAddInRequest request) => Post<ConnectForExcelAddInResponse>(request);
        public Task<ConnectForExcelAddInResponse> AuthenticateAsync(ConnectForExcelAddInRequest request, CancellationToken cancellationToken = default) => PostAsync<ConnectForExcelAddInResponse>(request, cancellationToken);
        public ConnectForExcelWithRememberMeResponse AuthenticateWithRememberMe(ConnectForExcelWithRememberMeRequest request) => Post<ConnectForExcelWithRememberMeResponse>(request);
        public Task<ConnectForExcelWithRememberMeResponse> AuthenticateWithRememberMeAsync(ConnectForExcelWithRememberMeRequest request, CancellationToken cancellationToken = default) => PostAsync<ConnectForExcelWithRememberMeResponse>(request, cancellationToken);
        public ResetAndSendPasswordResponse ResetAndSendPassword(ResetAndSendPasswordRequest request) => Post<ResetAndSendPasswordResponse>(request);
        public Task<ResetAndSendPasswordResponse> ResetAndSendPasswordAsync(ResetAndSendPasswordRequest request, CancellationToken cancellationToken = default) => PostAsync<ResetAndSendPasswordResponse>(request, cancellationToken);
        public KeepMeSignedInForExcelAddInResponse KeepMeSignedIn(KeepMeSignedInForExcelAddInRequest request) => Post<KeepMeSignedInForExcelAddInResponse>(request);
        public Task<KeepMeSignedInForExcelAddInResponse> KeepMeSignedInAsync(KeepMeSignedInForExcelAddInRequest request, CancellationToken cancellationToken = default) => PostAsync<KeepMeSignedInForExcelAddInResponse>(request, cancellationToken);
        /// <summary>
        /// Logout clears neither GartaZosConfiguration.LoginToken nor RequireInit here; only the
        /// server is told.
        /// </summary>
        public LogoutResponse Logout(LogoutRequest request) => Post<LogoutResponse>(request);
        public Task<LogoutResponse> LogoutAsync(LogoutRequest request, CancellationToken cancellationToken = default) => PostAsync<LogoutResponse>(request, cancellationToken);
        /// <summary>
        /// Only the host name goes into the request; unlike the calls that carry the session in the
        /// request, no Token is passed to its constructor.
        /// </summary>
        public GetByHostNameForExcelAddInResponse GetByHostName(string hostname) => Post<GetByHostNameForExcelAddInResponse>(new GetByHostNameForExcelAddInRequest(hostname));
        public Task<GetByHostNameForExcelAddInResponse> GetByHostNameAsync(string hostname, CancellationToken cancellationToken = default) => PostAsync<GetByHostNameForExcelAddInResponse>(new GetByHostNameForExcelAddInRequest(hostname), cancellationToken);
        public GetByPathForExcelAddInResponse GetByPath(GetByPathForExcelAddInRequest request) => Post<GetByPathForExcelAddInResponse>(request);
        public Task<GetByPathForExcelAddInResponse> GetByPathAsync(GetByPathForExcelAddInRequest request, CancellationToken cancellationToken = default) => PostAsync<GetByPathForExcelAddInResponse>(request, cancellationToken);
        /// <summary>
        /// Sends a null body, so the server receives only the bearer header, if a token is set.
        /// </summary>
        public CentralPointDescriptionResponse GetCentralPointDescription() => Post<CentralPointDescriptionResponse>(null);
        public Task<CentralPointDescriptionResponse> GetCentralPointDescriptionAsync(CancellationToken cancellationToken = default) => PostAsync<CentralPointDescriptionResponse>(null, cancellationToken);
        /// <summary>
        /// Checks whatever token the caller put in the request, which need not be the current
        /// LoginToken that is also sent as the bearer header.
        /// </summary>
        public IsTokenValidForExcelAddInResponse IsTokenValid(IsTokenValidForExcelAddInRequest request) => Post<IsTokenValidForExcelAddInResponse>(request);
        public Task<IsTokenValidForExcelAddInResponse> IsTokenValidAsync(IsTokenValidForExcelAddInRequest request, CancellationToken cancellationToken = default) => PostAsync<IsTokenValidForExcelAddInResponse>(request, cancellationToken);
    }

    /// <summary>
    /// Calls under api/AuthService. Each method forwards its caller-built request unchanged, and
    /// the anonymous names describe the server side; this client still attaches a bearer header
    /// whenever a token is set.
    /// </summary>
    public class DrataliaExcelAuthServiceClient : GartaZoClientBase, IDrataliaExcelAuthServiceClient
    {
        public DrataliaExcelAuthServiceClient() : base("AuthService") { }

        public GetAllEnabledAuthServicesResponse GetAllEnabledAuthServices(GetAllEnabledAuthServicesRequest request) => Post<GetAllEnabledAuthServicesResponse>(request);
        public Task<GetAllEnabledAuthServicesResponse> GetAllEnabledAuthServicesAsync(GetAllEnabledAuthServicesRequest request, CancellationToken cancellationToken = default) => PostAsync<GetAllEnabledAuthServicesResponse>(request, cancellationToken);
        public GetAuthServiceConfigAnonymouslyResponse GetAuthServiceConfigAnonymously(GetAuthServiceConfigAnonymouslyRequest request) => Post<GetAuthServiceConfigAnonymouslyResponse>(request);
        public Task<GetAuthServiceConfigAnonymouslyResponse> GetAuthServiceConfigAnonymouslyAsync(GetAuthServiceConfigAnonymouslyRequest request, CancellationToken cancellationToken = default) => PostAsync<GetAuthServiceConfigAnonymouslyResponse>(request, cancellationToken);
        public GetAuthServiceUserNameAnonymouslyResponse GetAuthServiceUserNameAnonymously(GetAuthServiceUserNameAnonymouslyRequest request) => Post<GetAuthServiceUserNameAnonymouslyResponse>(request);
        public Task<GetAuthServiceUserNameAnonymouslyResponse> GetAuthServiceUserNameAnonymouslyAsync(GetAuthServiceUserNameAnonymouslyRequest request, CancellationToken cancellationToken = default) => PostAsync<GetAuthServiceUserNameAnonymouslyResponse>(request, cancellationToken);
    }

    /// <summary>
    /// Calls under api/Process. The overloads with plain arguments build their request from Token
    /// and those arguments. GetProcessSqlStringResolved and ExecuteStoredProcedure instead take a
    /// whole request from the caller.
    /// </summary>
    public class DrataliaExcelProcessClient : GartaZoClientBase, IDrataliaExcelProcessClient
    {
        public DrataliaExcelProcessClient() : base("Process") { }

        public GetProcessDataSourceIDResponse GetProcessDataSourceID(string processId) => Post<GetProcessDataSourceIDResponse>(new GetProcessDataSourceIDRequest(Token, processId));
        public Task<GetProcessDataSourceIDResponse> GetProcessDataSourceIDAsync(string processId, CancellationToken cancellationToken = default) => PostAsync<GetProcessDataSourceIDResponse>(new GetProcessDataSourceIDRequest(Token, processId), cancellationToken);
        /// <summary>
        /// envId, processId and isForDesign are passed through as given; no argument is checked
        /// here, so empty or null ids reach the server.
        /// </summary>
        public GetProcessResponse GetProcess(string envId, string processId, bool isForDesign) => Post<GetProcessResponse>(new GetProcessRequest(Token, envId, processId, isForDesign));
        public Task<GetProcessResponse> GetProcessAsync(string envId, string processId, bool isForDesign, CancellationToken cancellationToken = default) => PostAsync<GetProcessResponse>(new GetProcessRequest(Token, envId, processId, isForDesign), cancellationToken);
        /// <summary>
        /// ds and fieldDelimiter go to the server unchanged. GetProcessFrom takes the same three
        /// arguments but posts to its own endpoint.
        /// </summary>
        public GetProcessSqlStatementResponse GetProcessSqlStatement(string processId, DataSourceType ds, FieldDelimiter fieldDelimiter) => Post<GetProcessSqlStatementResponse>(new GetProcessSqlStatementRequest(Token, processId, ds, fieldDelimiter));
        public Task<GetProcessSqlStatementResponse> GetProcessSqlStatementAsync(string processId, DataSourceType ds, FieldDelimiter fieldDelimiter, CancellationToken cancellationToken = default) => PostAsync<GetProcessSqlStatementResponse>(new GetProcessSqlStatementRequest(Token, processId, ds, fieldDelimiter), cancellationToken);
        public GetProcessFromResponse GetProcessFrom(string processId, DataSourceType ds, FieldDelimiter fieldDelimiter) => Post<GetProcessFromResponse>(new GetProcessFromRequest(Token, processId, ds, fieldDelimiter));
        public Task<GetProcessFromResponse> GetProcessFromAsync(string processId, DataSourceType ds, FieldDelimiter fieldDelimiter, CancellationToken cancellationToken = default) => PostAsync<GetProcessFromResponse>(new GetProcessFromRequest(Token, processId, ds, fieldDelimiter), cancellationToken);
        public GetProcessSqlStringResolvedResponse GetProcessSqlStringResolved(GetProcessSqlStringResolvedRequest request) => Post<GetProcessSqlStringResolvedResponse>(request);
        public Task<GetProcessSqlStringResolvedResponse> GetProcessSqlStringResolvedAsync(GetProcessSqlStringResolvedRequest request, CancellationToken cancellationToken = default) => PostAsync<GetProcessSqlStringResolvedResponse>(request, cancellationToken);
        public GetProcessByPromptNicknameResponse GetProcessByPromptNickname(string envId, string promptNickname) => Post<GetProcessByPromptNicknameResponse>(new GetProcessByPromptNicknameRequest(Token, envId, promptNickname));
        public Task<GetProcessByPromptNicknameResponse> GetProcessByPromptNicknameAsync(string envId, string promptNickname, CancellationToken cancellationToken = default) => PostAsync<GetProcessByPromptNicknameResponse>(new GetProcessByPromptNicknameRequest(Token, envId, promptNickname), cancellationToken);
        public GetProcessOrderByResponse GetProcessOrderBy(string processId) => Post<GetProcessOrderByResponse>(new GetProcessOrderByRequest(Token, processId));
        public Task<GetProcessOrderByResponse> GetProcessOrderByAsync(string processId, CancellationToken cancellationToken = default) => PostAsync<GetProcessOrderByResponse>(new GetProcessOrderByRequest(Token, processId), cancellationToken);
        public GetVariableValueResponse GetVariableValue(string envId, string variableId) => Post<GetVariableValueResponse>(new GetVariableValueRequest(Token, envId, variableId));
        public Task<GetVariableValueResponse> GetVariableValueAsync(string envId, string variableId, CancellationToken cancellationToken = default) => PostAsync<GetVariableValueResponse>(new GetVariableValueRequest(Token, envId, variableId), cancellationToken);
        /// <summary>
        /// The caller's request is sent as is; any parameters it holds are serialized with the
        /// shared settings.
        /// </summary>
        public ExecuteStoredProcedureResponse ExecuteStoredProcedure(ExecuteStoredProcedureRequest request) => Post<ExecuteStoredProcedureResponse>(request);
        public Task<ExecuteStoredProcedureResponse> ExecuteStoredProcedureAsync(ExecuteStoredProcedureRequest request, CancellationToken cancellationToken = default) => PostAsync<ExecuteStoredProcedureResponse>(request, cancellationToken);
    }

    /// <summary>
    /// Calls under api/Resource.
    /// </summary>
    public class DrataliaExcelResourceClient : GartaZoClientBase, IDrataliaExcelResourceClient
    {
        public DrataliaExcelResourceClient() : base("Resource") { }

        /// <summary>
        /// id is typed object. If it holds a complex object, TypeNameHandling.Auto writes its
        /// runtime type name as $type; plain values such as strings or numbers are written as they
        /// are.
        /// </summary>
        public GetResourceResponse GetResource(object id, string resourceTypeName) => Post<GetResourceResponse>(new GetResourceRequest(Token, id, resourceTypeName));
        public Task<GetResourceResponse> GetResourceAsync(object id, string resourceTypeName, CancellationToken cancellationToken = default) => PostAsync<GetResourceResponse>(new GetResourceRequest(Token, id, resourceTypeName), cancellationToken);
        /// <summary>
        /// Sends the caller's batch request unchanged in one round trip.
        /// </summary>
        public UpdateManyResourceResponse UpdateManyResource(UpdateManyResourceRequest request) => Post<UpdateManyResourceResponse>(request);
        public Task<UpdateManyResourceResponse> UpdateManyResourceAsync(UpdateManyResourceRequest request, CancellationToken cancellationToken = default) => PostAsync<UpdateManyResourceResponse>(request, cancellationToken);
    }

    /// <summary>
    /// Calls under api/Security. Apart from CheckPassword and ChangePassword, each method builds
    /// its request from Token and its arguments.
    /// </summary>
    public class DrataliaExcelSecurityClient : GartaZoClientBase, IDrataliaExcelSecurityClient
    {
        public DrataliaExcelSecurityClient() : base("Security") { }

        /// <summary>
        /// Takes an explicit userId in addition to Token, whereas GetProcessesAvailableToUser sends
        /// only Token.
        /// </summary>
        public GetProcessesAvailableToUserAndPublishedForExcelResponse GetProcessesAvailableToUserAndPublishedForExcel(string userId) => Post<GetProcessesAvailableToUserAndPublishedForExcelResponse>(new GetProcessesAvailableToUserAndPublishedForExcelRequest(Token, userId));
        public Task<GetProcessesAvailableToUserAndPublishedForExcelResponse> GetProcessesAvailableToUserAndPublishedForExcelAsync(string userId, CancellationToken cancellationToken = default) => PostAsync<GetProcessesAvailableToUserAndPublishedForExcelResponse>(new GetProcessesAvailableToUserAndPublishedForExcelRequest(Token, userId), cancellationToken);
        public GetProcessesAvailableToUserResponse GetProcessesAvailableToUser() => Post<GetProcessesAvailableToUserResponse>(new GetProcessesAvailableToUserRequest(Token));
        public Task<GetProcessesAvailableToUserResponse> GetProcessesAvailableToUserAsync(CancellationToken cancellationToken = default) => PostAsync<GetProcessesAvailableToUserResponse>(new GetProcessesAvailableToUserRequest(Token), cancellationToken);
        /// <summary>
        /// Both ids are sent as given; the result is for the processId and userId pair, not
        /// necessarily the signed-in user.
        /// </summary>
        public GetProcessRestrictionsResponse GetProcessRestrictions(string processId, string userId) => Post<GetProcessRestrictionsResponse>(new GetProcessRestrictionsRequest(Token, processId, userId));
        public Task<GetProcessRestrictionsResponse> GetProcessRestrictionsAsync(string processId, string userId, CancellationToken cancellationToken = default) => PostAsync<GetProcessRestrictionsResponse>(new GetProcessRestrictionsRequest(Token, processId, userId), cancellationToken);
        public GetGlobalPermissionsResponse GetGlobalPermissions() => Post<GetGlobalPermissionsResponse>(new GetGlobalPermissionsRequest(Token));
        public Task<GetGlobalPermissionsResponse> GetGlobalPermissionsAsync(CancellationToken cancellationToken = default) => PostAsync<GetGlobalPermissionsResponse>(new GetGlobalPermissionsRequest(Token), cancellationToken);
        public GetEditDisplayLevelResponse GetEditDisplayLevel(string processId) => Post<GetEditDisplayLevelResponse>(new GetEditDisplayLevelRequest(Token, processId));
        public Task<GetEditDisplayLevelResponse> GetEditDisplayLevelAsync(string processId, CancellationToken cancellationToken = default) => PostAsync<GetEditDisplayLevelResponse>(new GetEditDisplayLevelRequest(Token, processId), cancellationToken);
        public IsSecurityOfficerResponse IsSecurityOfficer() => Post<IsSecurityOfficerResponse>(new IsSecurityOfficerRequest(Token));
        public Task<IsSecurityOfficerResponse> IsSecurityOfficerAsync(CancellationToken cancellationToken = default) => PostAsync<IsSecurityOfficerResponse>(new IsSecurityOfficerRequest(Token), cancellationToken);
        /// <summary>
        /// CheckPassword and ChangePassword forward their caller-built requests unchanged in the
        /// JSON body, as every other call does.
        /// </summary>
        public CheckPasswordResponse CheckPassword(CheckPasswordRequest request) => Post<CheckPasswordResponse>(request);
        public Task<CheckPasswordResponse> CheckPasswordAsync(CheckPasswordRequest request, CancellationToken cancellationToken = default) => PostAsync<CheckPasswordResponse>(request, cancellationToken);
        public ChangePasswordResponse ChangePassword(ChangePasswordRequest request) => Post<ChangePasswordResponse>(request);
        public Task<ChangePasswordResponse> ChangePasswordAsync(ChangePasswordRequest request, CancellationToken cancellationToken = default) => PostAsync<ChangePasswordResponse>(request, cancellationToken);
    }

    /// <summary>
    /// Calls under api/DataAccess. Each method forwards a caller-built request unchanged.
    /// </summary>
    public class DrataliaExcelDataAccessClient : GartaZoClientBase, IDrataliaExcelDataAccessClient
    {
        public DrataliaExcelDataAccessClient() : base("DataAccess") { }

        /// <summary>
        /// ExcelQueryInitialize, ExcelQueryNextBatch and ExcelQueryCancelBatch are separate round
        /// trips. This class keeps no query state between them, so whatever links a batch to its
        /// query must travel inside the requests.
        /// </summary>
        public ExcelQueryInitializeResponse ExcelQueryInitialize(ExcelQueryInitializeRequest request) => Post<ExcelQueryInitializeResponse>(request);
        public Task<ExcelQueryInitializeResponse> ExcelQueryInitializeAsync(ExcelQueryInitializeRequest request, CancellationToken cancellationToken = default) => PostAsync<ExcelQueryInitializeResponse>(request, cancellationToken);
        public ExcelQueryNextBatchResponse ExcelQueryNextBatch(ExcelQueryNextBatchRequest request) => Post<ExcelQueryNextBatchResponse>(request);
        public Task<ExcelQueryNextBatchResponse> ExcelQueryNextBatchAsync(ExcelQueryNextBatchRequest request, CancellationToken cancellationToken = default) => PostAsync<ExcelQueryNextBatchResponse>(request, cancellationToken);
        public ExcelQueryCancelBatchResponse ExcelQueryCancelBatch(ExcelQueryCancelBatchRequest request) => Post<ExcelQueryCancelBatchResponse>(request);
        public Task<ExcelQueryCancelBatchResponse> ExcelQueryCancelBatchAsync(ExcelQueryCancelBatchRequest request, CancellationToken cancellationToken = default) => PostAsync<ExcelQueryCancelBatchResponse>(request, cancellationToken);
        /// <summary>
        /// Each SQLLoad method posts to its own endpoint, named after the method, and returns that
        /// endpoint's response type.
        /// </summary>
        public SQLLoadGetSingleObjectResponse SQLLoadGetSingleObject(SQLLoadGetSingleObjectRequest request) => Post<SQLLoadGetSingleObjectResponse>(request);
        public Task<SQLLoadGetSingleObjectResponse> SQLLoadGetSingleObjectAsync(SQLLoadGetSingleObjectRequest request, CancellationToken cancellationToken = default) => PostAsync<SQLLoadGetSingleObjectResponse>(request, cancellationToken);
        public SQLLoadGetSingleObjectCubeResponse SQLLoadGetSingleObjectCube(SQLLoadGetSingleObjectCubeRequest request) => Post<SQLLoadGetSingleObjectCubeResponse>(request);
        public Task<SQLLoadGetSingleObjectCubeResponse> SQLLoadGetSingleObjectCubeAsync(SQLLoadGetSingleObjectCubeRequest request, CancellationToken cancellationToken = default) => PostAsync<SQLLoadGetSingleObjectCubeResponse>(request, cancellationToken);
        public SQLLoadGetSingleObjectDimensionResponse SQLLoadGetSingleObjectDimension(SQLLoadGetSingleObjectDimensionRequest request) => Post<SQLLoadGetSingleObjectDimensionResponse>(request);
        public Task<SQLLoadGetSingleObjectDimensionResponse> SQLLoadGetSingleObjectDimensionAsync(SQLLoadGetSingleObjectDimensionRequest request, CancellationToken cancellationToken = default) => PostAsync<SQLLoadGetSingleObjectDimensionResponse>(request, cancellationToken);
        public SQLLoadGetAllObjectsDimensionResponse SQLLoadGetAllObjectsDimension(SQLLoadGetAllObjectsDimensionRequest request) => Post<SQLLoadGetAllObjectsDimensionResponse>(request);
        public Task<SQLLoadGetAllObjectsDimensionResponse> SQLLoadGetAllObjectsDimensionAsync(SQLLoadGetAllObjectsDimensionRequest request, CancellationToken cancellationToken = default) => PostAsync<SQLLoadGetAllObjectsDimensionResponse>(request, cancellationToken);
        public SQLLoadGetObjectSliceResponse SQLLoadGetObjectSlice(SQLLoadGetObjectSliceRequest request) => Post<SQLLoadGetObjectSliceResponse>(request);
        public Task<SQLLoadGetObjectSliceResponse> SQLLoadGetObjectSliceAsync(SQLLoadGetObjectSliceRequest request, CancellationToken cancellationToken = default) => PostAsync<SQLLoadGetObjectSliceResponse>(request, cancellationToken);
        /// <summary>
        /// A failed check returns only if the server answers with a success status; any other
        /// status is raised as ApiException.
        /// </summary>
        public ValidateDataSourceResponse ValidateDataSource(ValidateDataSourceRequest request) => Post<ValidateDataSourceResponse>(request);
        public Task<ValidateDataSourceResponse> ValidateDataSourceAsync(ValidateDataSourceRequest request, CancellationToken cancellationToken = default) => PostAsync<ValidateDataSourceResponse>(request, cancellationToken);
        /// <summary>
        /// The caller's request, with whatever credentials it holds, is serialized as the JSON
        /// body.
        /// </summary>
        public SetServerCredentialsResponse SetServerCredentials(SetServerCredentialsRequest request) => Post<SetServerCredentialsResponse>(request);
        public Task<SetServerCredentialsResponse> SetServerCredentialsAsync(SetServerCredentialsRequest request, CancellationToken cancellationToken = default) => PostAsync<SetServerCredentialsResponse>(request, cancellationToken);
    }

    /// <summary>
    /// Calls under api/Environment. Both methods build their request from Token and their
    /// arguments.
    /// </summary>
    public class DrataliaExcelEnvironmentClient : GartaZoClientBase, IDrataliaExcelEnvironmentClient
    {
        public DrataliaExcelEnvironmentClient() : base("Environment") { }

        public LoadUserAuthorizedEnvironmentsResponse LoadUserAuthorizedEnvironments() => Post<LoadUserAuthorizedEnvironmentsResponse>(new LoadUserAuthorizedEnvironmentsRequest(Token));
        public Task<LoadUserAuthorizedEnvironmentsResponse> LoadUserAuthorizedEnvironmentsAsync(CancellationToken cancellationToken = default) => PostAsync<LoadUserAuthorizedEnvironmentsResponse>(new LoadUserAuthorizedEnvironmentsRequest(Token), cancellationToken);
        public GetEnvironmentsByDataSourceIDResponse GetEnvironmentsByDataSourceID(string dataSourceId) => Post<GetEnvironmentsByDataSourceIDResponse>(new GetEnvironmentsByDataSourceIDRequest(Token, dataSourceId));
        public Task<GetEnvironmentsByDataSourceIDResponse> GetEnvironmentsByDataSourceIDAsync(string dataSourceId, CancellationToken cancellationToken = default) => PostAsync<GetEnvironmentsByDataSourceIDResponse>(new GetEnvironmentsByDataSourceIDRequest(Token, dataSourceId), cancellationToken);
    }

    /// <summary>
    /// Calls under api/ReportingTree. Both methods build their request from Token and their
    /// arguments.
    /// </summary>
    public class DrataliaExcelReportingTreeClient : GartaZoClientBase, IDrataliaExcelReportingTreeClient
    {
        public DrataliaExcelReportingTreeClient() : base("ReportingTree") { }

        public GetAllReportingTreesResponse GetAllReportingTrees() => Post<GetAllReportingTreesResponse>(new GetAllReportingTreesRequest(Token));
        public Task<GetAllReportingTreesResponse> GetAllReportingTreesAsync(CancellationToken cancellationToken = default) => PostAsync<GetAllReportingTreesResponse>(new GetAllReportingTreesRequest(Token), cancellationToken);
        /// <summary>
        /// reportingTreeId is sent as given, next to the current Token.
        /// </summary>
        public GetReportingTreeNodesResponse GetReportingTreeNodes(string reportingTreeId) => Post<GetReportingTreeNodesResponse>(new GetReportingTreeNodesRequest(Token, reportingTreeId));
        public Task<GetReportingTreeNodesResponse> GetReportingTreeNodesAsync(string reportingTreeId, CancellationToken cancellationToken = default) => PostAsync<GetReportingTreeNodesResponse>(new GetReportingTreeNodesRequest(Token, reportingTreeId), cancellationToken);
    }

    /// <summary>
    /// Calls under api/View.
    /// </summary>
    public class DrataliaExcelViewClient : GartaZoClientBase, IDrataliaExcelViewClient
    {
        public DrataliaExcelViewClient() : base("View") { }

        public LoadDrataliaViewsByProcessResponse LoadDrataliaViewsByProcess(string processId) => Post<LoadDrataliaViewsByProcessResponse>(new LoadDrataliaViewsByProcessRequest(Token, processId));
        public Task<LoadDrataliaViewsByProcessResponse> LoadDrataliaViewsByProcessAsync(string processId, CancellationToken cancellationToken = default) => PostAsync<LoadDrataliaViewsByProcessResponse>(new LoadDrataliaViewsByProcessRequest(Token, processId), cancellationToken);
    }

    /// <summary>
    /// Calls under api/AppLink.
    /// </summary>
    public class DrataliaExcelAppLinkClient : GartaZoClientBase, IDrataliaExcelAppLinkClient
    {
        public DrataliaExcelAppLinkClient() : base("AppLink") { }

        /// <summary>
        /// This class has only a synchronous LoadAppLinks, which blocks the calling thread for the
        /// whole round trip and cannot be cancelled.
        /// </summary>
        public LoadAppLinksResponse LoadAppLinks() => Post<LoadAppLinksResponse>(new LoadAppLinksRequest(Token));
    }
}
