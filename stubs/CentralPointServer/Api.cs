// Part of the central point server stand-in (see Program.cs): one public method per route, named
// like the client method, taking that method's request class of BICoreModels and returning its
// response class. Routes marked [Anonymous] run before login; all others need a valid token.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Text.RegularExpressions;
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ServiceModels;
using BICoreModels.ViewModels;
using BICoreModels.Views;
using Dratalia.DBProviders.Abstractions;
using Newtonsoft.Json;
using ORMModels.ViewModels;
using Shared.Objects;

namespace CentralPointServer
{
    /// <summary>
    /// Holds all server state that outlives a call in dictionaries: sessions, remember-me tokens,
    /// open query cursors, saved credentials, parameter values and single sign-on mappings. Begin
    /// must run before each route so that _session and _remoteAddress describe the current caller.
    /// Every route not marked anonymous reads Me, so it depends on Begin having thrown when no
    /// valid token was given.
    /// </summary>
    internal sealed class Api
    {
        /// <summary>What every licence answer says: nothing passes the licence check here.</summary>
        private const LicenseErrorType Licence = LicenseErrorType.LicenseNotActivated;

        private readonly Store _store;
        /// <summary>
        /// Token to session. One user may hold several sessions at once: AuthenticateWithRememberMe
        /// reports this through IsEvictionNeeded, and PostConnectEviction closes the extra ones.
        /// </summary>
        private readonly Dictionary<string, Session> _sessions = new Dictionary<string, Session>();
        /// <summary>
        /// Remember-me token to user. KeepMeSignedIn spends each token and issues a replacement.
        /// Logout drops all of the user's tokens unless told to preserve them.
        /// </summary>
        private readonly Dictionary<string, UserData> _rememberMe = new Dictionary<string, UserData>();
        /// <summary>
        /// Request token to an unfinished query result. Only a result with rows left after the
        /// first batch gets an entry. The entry goes once the last batch is read or its session
        /// logs out.
        /// </summary>
        private readonly Dictionary<string, Cursor> _cursors = new Dictionary<string, Cursor>();
        /// <summary>
        /// Credentials a user set for a data source, keyed by CredentialKey as "user id|environment
        /// id|data source id".
        /// </summary>
        private readonly Dictionary<string, IProfile> _credentials = new Dictionary<string, IProfile>();
        /// <summary>
        /// Parameter page values keyed "user id|process id|parameter name". UpdateManyResource
        /// writes them and ToBIProcess reads them.
        /// </summary>
        private readonly Dictionary<string, string> _parameters = new Dictionary<string, string>();
        /// <summary>"service id|user name" of each user a single sign-on service named and the server mapped, until that user's login.</summary>
        private readonly HashSet<string> _signedOn = new HashSet<string>();
        /// <summary>
        /// The current caller's session, set by Begin. It is null for an anonymous call that has no
        /// valid token.
        /// </summary>
        private Session _session;
        /// <summary>
        /// The caller's address as given to Begin; only KeepMeSignedIn sends it back.
        /// </summary>
        private string _remoteAddress;

        public Api(Store store)
        {
            _store = store;
        }

        /// <summary>
        /// Throws NullReferenceException when _session is null. None of the anonymous routes reads
        /// it.
        /// </summary>
        private UserData Me => _session.User;

        /// <summary>
        /// Looks the token up among the open sessions. For a route not marked anonymous, a null or
        /// unknown token throws UnauthorizedAccessException. An anonymous call that carries a valid
        /// token still gets that session.
        /// </summary>
        internal void Begin(string token, bool anonymous, string remoteAddress)
        {
            _remoteAddress = remoteAddress;
            _session = token != null && _sessions.TryGetValue(token, out var session) ? session : null;
            if (_session == null && !anonymous)
                throw new UnauthorizedAccessException("The login token is missing or not valid.");
        }

        // ---- Auth -------------------------------------------------------------------------

        [Anonymous]
        public ConnectForExcelWithRememberMeResponse AuthenticateWithRememberMe(ConnectForExcelWithRememberMeRequest r)
        {
            // The defaults describe a refused login: IncorrectPassword with the fixed licence
            // status, and Result is not set.
            var response = new ConnectForExcelWithRememberMeResponse { LicenseStatus = Licence, LoginStatus = LoginErrorType.IncorrectPassword };
            // A wrong central point path is treated like an unknown user, so the answer does not
            // tell the two apart.
            var user = IsPath(r.CpPath) ? UserByName(r.User) : null;
            // Without a password only a user just mapped through the single sign-on service named as domain gets in, once.
            if (user == null || (string.IsNullOrEmpty(r.Password) ? !_signedOn.Remove(r.Domain + "|" + user.User.UserName) : user.Password != r.Password))
                return response;

            // The password (or the single sign-on) passed: the session opens, and the licence still refuses.
            response.Result = true;
            response.LoginStatus = LoginErrorType.LicenseError;
            response.AccessKey = Open(user);
            response.IsAdmin = user.User.UserType == UserType.ADMIN_User;
            response.Culture = user.User.Culture;
            response.UserEmail = user.User.Email;
            response.UserType = user.User.UserType;
            // Counts this user's sessions including the one just opened, so a second concurrent
            // login gives true; PostConnectEviction closes the others.
            response.IsEvictionNeeded = _sessions.Values.Count(s => s.User == user) > 1;
            // The remember-me token is a separate random token from the access key. It lasts until
            // KeepMeSignedIn spends it or Logout drops it.
            if (r.RememberMe)
                response.RememberMeToken = Remember(user);
            return response;
        }

        [Anonymous]
        public KeepMeSignedInForExcelAddInResponse KeepMeSignedIn(KeepMeSignedInForExcelAddInRequest r)
        {
            var response = new KeepMeSignedInForExcelAddInResponse { LicenseStatus = Licence, LoginStatus = LoginErrorType.IncorrectPassword, EventEntity = Ok() };
            // A wrong path, a missing token and an unknown token all get the same error.
            if (!IsPath(r.CentralPointPath) || r.Token == null || !_rememberMe.TryGetValue(r.Token, out var user))
            {
                response.EventEntity = Error("The remembered sign-in is not valid.");
                return response;
            }
            // The used token is removed before a new one is issued, so each remember-me token
            // works once and a replayed one fails the lookup above.
            _rememberMe.Remove(r.Token);
            response.Result = true;
            response.LoginStatus = LoginErrorType.LicenseError;
            response.AccessKey = Open(user);
            response.RememberMeToken = Remember(user);
            response.UserEntity = user.User;
            response.CentralPointForExcelAddIn = CentralPointFor(user);
            response.IsAdmin = user.User.UserType == UserType.ADMIN_User;
            response.Culture = user.User.Culture;
            response.IpAddress = _remoteAddress;
            return response;
        }

        [Anonymous]
        public IsTokenValidForExcelAddInResponse IsTokenValid(IsTokenValidForExcelAddInRequest r)
        {
            // Reads the sessions directly, because this route is anonymous. The token counts as
            // valid only if it belongs to the named user, with the name compared without case.
            var session = r.LoginToken != null && _sessions.TryGetValue(r.LoginToken, out var s) ? s : null;
            return new IsTokenValidForExcelAddInResponse
            {
                Result = session != null && string.Equals(session.User.User.UserName, r.Username, StringComparison.OrdinalIgnoreCase),
                CentralPointForExcelAddIn = session == null ? null : CentralPointFor(session.User),
            };
        }

        /// <summary>
        /// Ends the given session, or the caller's own when no token is given, but only when that
        /// session belongs to the caller's user. It also drops that session's query cursors. Unless
        /// PreserveRememberMe is set, it drops every remember-me token of the user, not only those
        /// issued with this session.
        /// </summary>
        public LogoutResponse Logout(LogoutRequest r)
        {
            var token = r.LoginToken ?? _session.Token;
            var found = _sessions.TryGetValue(token, out var session) && session.User == Me;
            if (found)
            {
                _sessions.Remove(token);
                SignalR.ForceDisconnect(token);
                // ToList copies the matches first, since removing entries from a dictionary while
                // enumerating it would throw.
                foreach (var cursor in _cursors.Where(c => c.Value.Session == token).ToList())
                    _cursors.Remove(cursor.Key);
                if (!r.PreserveRememberMe)
                    foreach (var remembered in _rememberMe.Where(x => x.Value == Me).ToList())
                        _rememberMe.Remove(remembered.Key);
            }
            return new LogoutResponse(found, found ? Ok() : Error("No such session."));
        }

        [Anonymous]
        public GetByHostNameForExcelAddInResponse GetByHostName(GetByHostNameForExcelAddInRequest r)
        {
            // Collects the host part of WebURL and of each external URL; a URL that does not parse
            // as absolute adds null. The requested host name is compared against these without
            // case.
            var cp = _store.CentralPoint;
            var hosts = new[] { cp.WebURL }.Concat(cp.ExternalUrls?.Values ?? Enumerable.Empty<string>())
                .Select(url => Uri.TryCreate(url, UriKind.Absolute, out var uri) ? uri.Host : null);
            // CentralPointFor(null) leaves UserName unset, since no one is signed in on this
            // route.
            return new GetByHostNameForExcelAddInResponse { CentralPointForExcelAddIn = hosts.Contains(r.Hostname, StringComparer.OrdinalIgnoreCase) ? CentralPointFor(null) : null };
        }

        [Anonymous]
        public GetByPathForExcelAddInResponse GetByPath(GetByPathForExcelAddInRequest r) =>
            new GetByPathForExcelAddInResponse(IsPath(r.Path) ? CentralPointFor(null) : null);

        [Anonymous]
        public CentralPointDescriptionResponse GetCentralPointDescription() => new CentralPointDescriptionResponse
        {
            Result = true,
            CentralPointDescription = new CentralPointDescription { ID = _store.CentralPoint.ID, Description = _store.CentralPoint.Description, Path = _store.CentralPoint.Path, WebServerUrl = _store.CentralPoint.WebURL },
        };

        [Anonymous]
        public ResetAndSendPasswordResponse ResetAndSendPassword(ResetAndSendPasswordRequest r)
        {
            // The user name and the e-mail address (compared without case) must both match. A
            // wrong path fails like an unknown user.
            var user = IsPath(r.CentralPointPath) ? UserByName(r.UserName) : null;
            if (user == null || !string.Equals(user.User.Email, r.UserEmail, StringComparison.OrdinalIgnoreCase))
                return new ResetAndSendPasswordResponse(false, false, Error("No user with this name and e-mail address."));
            // A directory user gets no new password; only this refusal sets the second constructor
            // argument.
            if (user.User.IsActiveDirectory)
                return new ResetAndSendPasswordResponse(false, true, Error("The password of a directory user is kept by the directory."));
            // The new password is the first 12 characters of a fresh token, so it uses letters,
            // digits, '-' and '_'. The old password stops working at once.
            user.Password = NewToken().Substring(0, 12);
            // The mail the server would send goes to its console.
            Console.WriteLine($"Mail to {user.User.Email}: your new password for {r.Url} is {user.Password}");
            return new ResetAndSendPasswordResponse(true, false, Ok());
        }

        /// <summary>The installer's settings check: the server answers.</summary>
        [Anonymous]
        public string HealthCheck() => "Healthy";

        // ---- Central point ----------------------------------------------------------------

        public CanIUseTheProductResponse CanIUseTheProduct(CanIUseTheProductRequest r) =>
            new CanIUseTheProductResponse(false, Error("No licence for this product is activated on this central point."));

        /// <summary>
        /// Needs a session; describes the central point with the caller's user name filled in.
        /// </summary>
        public AscertainConnectionForExcelAddInResponse AscertainConnection(AscertainConnectionForExcelAddInRequest r) => new AscertainConnectionForExcelAddInResponse
        {
            Result = true,
            CentralPointForExcelAddIn = CentralPointFor(Me),
            UserEntity = Me.User,
            IsAdmin = Me.User.UserType == UserType.ADMIN_User,
            Culture = Me.User.Culture,
            EventEntity = Ok(),
        };

        /// <summary>Closes the user's other sessions.</summary>
        public PostConnectionEvictionResponse PostConnectEviction()
        {
            // Every other session of the caller's user, the current one excepted. The list is
            // built first so the dictionary is not changed while it is enumerated.
            var evicted = _sessions.Values.Where(s => s.User == Me && s != _session).ToList();
            foreach (var session in evicted)
                _sessions.Remove(session.Token);
            evicted.ForEach(s => SignalR.ForceDisconnect(s.Token));
            return new PostConnectionEvictionResponse
            {
                PostConnectionEvictionResult = true,
                EventEntity = Ok(),
                Evicted = evicted.Select(s => new ConcurrentUserView { UserId = s.User.User.ID, Token = s.Token }).ToList(),
            };
        }

        public DrataliaVersionInfoResponse GetSessionInfo() => _store.Version;

        // ---- Security -----------------------------------------------------------------------

        public GetProcessesAvailableToUserAndPublishedForExcelResponse GetProcessesAvailableToUserAndPublishedForExcel(GetProcessesAvailableToUserAndPublishedForExcelRequest r)
        {
            // Asking for another user's processes needs security officer rights; see Visible.
            var user = Visible(r.UserId);
            if (user == null)
                return new GetProcessesAvailableToUserAndPublishedForExcelResponse(false, null, Error($"User {r.UserId} is not visible to {Me.User.UserName}."));
            // Ids the store no longer knows are dropped. int.Parse throws FormatException for a
            // non-numeric process id. Published holds only for the value 1.
            var processes = user.Processes.Select(Process).Where(p => p != null)
                .Select(p => new ExcelPublishView { ProcessID = int.Parse(p.ProcessId), ProcessName = p.Description, Published = p.AddInForExcel.Published == 1 });
            return new GetProcessesAvailableToUserAndPublishedForExcelResponse(true, processes.ToArray(), Ok());
        }

        /// <summary>
        /// Returns only the caller's ids that still name a stored process.
        /// </summary>
        public GetProcessesAvailableToUserResponse GetProcessesAvailableToUser(GetProcessesAvailableToUserRequest r) =>
            new GetProcessesAvailableToUserResponse(true, Me.Processes.Where(id => Process(id) != null).ToArray(), Ok());

        public GetProcessRestrictionsResponse GetProcessRestrictions(GetProcessRestrictionsRequest r)
        {
            // An unknown or invisible user fails. A visible user with no restriction for the
            // process gets an empty string, not a failure.
            var user = Visible(r.UserId);
            return user == null ? new GetProcessRestrictionsResponse(false, null, Error($"User {r.UserId} is not visible to {Me.User.UserName}."))
                : new GetProcessRestrictionsResponse(true, Restriction(user, r.ProcessId), Ok());
        }

        public GetGlobalPermissionsResponse GetGlobalPermissions(GetGlobalPermissionsRequest r) =>
            new GetGlobalPermissionsResponse(true, Me.Permissions.ToArray(), Ok());

        /// <summary>
        /// Edit and display levels belong to the user and are the same for every available process;
        /// an unavailable process answers zeros.
        /// </summary>
        public GetEditDisplayLevelResponse GetEditDisplayLevel(GetEditDisplayLevelRequest r) => Available(r.ProcessId) == null
            ? new GetEditDisplayLevelResponse(false, 0, 0, r.ProcessId, NotAvailable(r.ProcessId))
            : new GetEditDisplayLevelResponse(true, Me.EditLevel, Me.DisplayLevel, r.ProcessId, Ok());

        /// <summary>
        /// Answers for the caller; nothing in the request is read.
        /// </summary>
        public IsSecurityOfficerResponse IsSecurityOfficer(IsSecurityOfficerRequest r) =>
            new IsSecurityOfficerResponse(Me.IsSecurityOfficer, Me.User.IsActiveDirectory, Ok());

        /// <summary>
        /// Runs the checks in order: own account, not a directory user, correct old password, and a
        /// new password that is non-empty and different. The first failing check gives the error,
        /// returned both as the message and in the event.
        /// </summary>
        public ChangePasswordResponse ChangePassword(ChangePasswordRequest r)
        {
            var error = !string.Equals(r.UserName, Me.User.UserName, StringComparison.OrdinalIgnoreCase) ? "A user may change only their own password."
                : Me.User.IsActiveDirectory ? "The password of a directory user is kept by the directory."
                : r.OldPassword != Me.Password ? "The old password is not correct."
                : string.IsNullOrEmpty(r.NewPassword) || r.NewPassword == r.OldPassword ? "The new password must differ from the old one."
                : null;
            if (error != null)
                return new ChangePasswordResponse(false, error, Error(error));
            // Open sessions are not touched; only later logins use the new password.
            Me.Password = r.NewPassword;
            return new ChangePasswordResponse(true, null, Ok());
        }

        // ---- Process --------------------------------------------------------------------------

        public GetProcessResponse GetProcess(GetProcessRequest r)
        {
            var process = Available(r.ProcessId);
            if (process == null)
                return new GetProcessResponse(false, null, default, NotAvailable(r.ProcessId));
            // The environment is optional. Without an EnvId the data source type is the enum's
            // default, but a given EnvId the user may not use fails the call.
            EnvironmentEntity environment = null;
            if (!string.IsNullOrEmpty(r.EnvId) && (environment = Environment(r.EnvId)) == null)
                return new GetProcessResponse(false, null, default, NotAuthorized(r.EnvId));
            // A null data source, like a missing environment, also gives the default type.
            var dataSource = environment?.GetDataSource(process.DataSourceId);
            return new GetProcessResponse(true, ToBIProcess(process), dataSource?.DataSourceType ?? default, Ok());
        }

        /// <summary>
        /// This getter and the next three answer null with the not-available error whenever the
        /// process is not in the caller's list, whether or not it exists.
        /// </summary>
        public GetProcessDataSourceIDResponse GetProcessDataSourceID(GetProcessDataSourceIDRequest r) => Available(r.ProcessId) is ProcessEntity p
            ? new GetProcessDataSourceIDResponse(p.DataSourceId, Ok()) : new GetProcessDataSourceIDResponse(null, NotAvailable(r.ProcessId));

        public GetProcessSqlStatementResponse GetProcessSqlStatement(GetProcessSqlStatementRequest r) => Available(r.ProcessId) is ProcessEntity p
            ? new GetProcessSqlStatementResponse(p.GetSqlStatement(r.Ds, r.FieldDelimiter), Ok()) : new GetProcessSqlStatementResponse(null, NotAvailable(r.ProcessId));

        public GetProcessFromResponse GetProcessFrom(GetProcessFromRequest r) => Available(r.ProcessId) is ProcessEntity p
            ? new GetProcessFromResponse(p.GetProcessFrom(r.Ds, r.FieldDelimiter), Ok()) : new GetProcessFromResponse(null, NotAvailable(r.ProcessId));

        public GetProcessOrderByResponse GetProcessOrderBy(GetProcessOrderByRequest r) => Available(r.ProcessId) is ProcessEntity p
            ? new GetProcessOrderByResponse(p.ProcessOrderBy, Ok()) : new GetProcessOrderByResponse(null, NotAvailable(r.ProcessId));

        /// <summary>
        /// The process statement for the environment's data source, with the query as its where
        /// clause (the add-in puts the process filter and the user's restriction in it); library and
        /// variables resolved.
        /// </summary>
        public GetProcessSqlStringResolvedResponse GetProcessSqlStringResolved(GetProcessSqlStringResolvedRequest r)
        {
            var process = Available(r.ProcessId);
            var environment = Environment(r.EnvironmentId);
            // Without a process the lookup uses an empty id. Either missing piece fails the call,
            // and the process is checked first.
            var dataSource = environment?.GetDataSource(process?.DataSourceId ?? string.Empty);
            if (process == null || dataSource == null)
                return new GetProcessSqlStringResolvedResponse(null, process == null ? NotAvailable(r.ProcessId) : NotAuthorized(r.EnvironmentId));

            // The statement's ' where 1=2' marker becomes ' where (query)', or is removed for a
            // blank query. Each '@LIB_' becomes 'schema.' or nothing. Replace is ordinal, so the
            // marker must match exactly. For example, query a=1 and schema S turn 'select x from
            // @LIB_T where 1=2' into 'select x from S.T where (a=1)'.
            var sql = process.GetSqlStatement(dataSource.DataSourceType, dataSource.FieldDelimiter)
                .Replace(" where 1=2", string.IsNullOrWhiteSpace(r.Query) ? string.Empty : " where (" + r.Query + ")")
                .Replace("@LIB_", string.IsNullOrEmpty(dataSource.DatabaseSchemaName) ? string.Empty : dataSource.DatabaseSchemaName + ".");
            // Variables are resolved last, so @@names written in the query text are replaced too.
            return new GetProcessSqlStringResolvedResponse(Resolve(environment.ID, sql), Ok());
        }

        public GetProcessByPromptNicknameResponse GetProcessByPromptNickname(GetProcessByPromptNicknameRequest r)
        {
            // The nickname is matched without case. Processes without a nickname never match, even
            // when an empty nickname is asked for.
            var process = _store.Processes.FirstOrDefault(p => !string.IsNullOrEmpty(p.PromptNick) && string.Equals(p.PromptNick, r.PromptNickname, StringComparison.OrdinalIgnoreCase));
            return process == null ? new GetProcessByPromptNicknameResponse(false, null, Error($"No prompt is named {r.PromptNickname}."))
                : new GetProcessByPromptNicknameResponse(true, ToBIProcess(process), Ok());
        }

        public GetVariableValueResponse GetVariableValue(GetVariableValueRequest r)
        {
            // The environment must be one of the caller's; a missing variable then fails with its
            // own message.
            if (Environment(r.EnvId) == null)
                return new GetVariableValueResponse(false, r.VariableId, null, NotAuthorized(r.EnvId));
            var value = Variable(r.EnvId, r.VariableId);
            return new GetVariableValueResponse(value != null, r.VariableId, value, value != null ? Ok() : Error($"No variable {r.VariableId} in environment {r.EnvId}."));
        }

        /// <summary>Checks the call against the process's procedure, resolves the variables and runs it (on the console).</summary>
        public ExecuteStoredProcedureResponse ExecuteStoredProcedure(ExecuteStoredProcedureRequest r)
        {
            var process = Available(r.ProcessId);
            var declared = process?.StoredProcedure as ProcessStoredProcedureEntity;
            var call = r.StoredProcedure;
            // The call may name its own data source; an empty one falls back to the process's.
            var dataSourceId = string.IsNullOrEmpty(call?.DataSourceId) ? process?.DataSourceId : call.DataSourceId;
            // Runs the checks in order: process available, call names the process's declared
            // procedure, data source in one of the caller's environments, and every passed
            // parameter declared. The first failure's message is returned. Declared parameters
            // that the call leaves out are not an error.
            var error = process == null ? $"Process {r.ProcessId} is not available to {Me.User.UserName}."
                : call == null || declared == null || call.Name != declared.Name ? $"Process {r.ProcessId} has no stored procedure {call?.Name}."
                : Environment(r.EnvId)?.GetDataSource(dataSourceId) == null ? $"Data source {dataSourceId} is not in environment {r.EnvId} for {Me.User.UserName}."
                : call.Parameters.FirstOrDefault(p => !declared.Parameters.Any(d => d.FieldName == p.FieldName)) is ProcessStoredProcedureParameterEntity unknown ? $"{call.Name} has no parameter {unknown.FieldName}."
                : null;
            if (error != null)
                return new ExecuteStoredProcedureResponse(false, Error(error));
            // Each argument prints as 'field = value', and a FromTo operator adds '..second'; both
            // values pass through Resolve. For example, field D with DefaultValue @@START, which
            // the environment resolves to 1, and SecondDefaultValue 5 gives 'D = 1..5'.
            var arguments = call.Parameters.Select(p => p.FieldName + " = " + Resolve(r.EnvId, p.DefaultValue) + (p.Operator == StoredProcedureOperator.FromTo ? ".." + Resolve(r.EnvId, p.SecondDefaultValue) : string.Empty));
            Console.WriteLine($"EXEC {call.Name} on {r.EnvId}/{dataSourceId} for {Me.User.UserName}: {string.Join(", ", arguments)}");
            return new ExecuteStoredProcedureResponse(true, Ok());
        }

        // ---- Resource -------------------------------------------------------------------------

        public GetResourceResponse GetResource(GetResourceRequest r)
        {
            var dimensions = _store.Tables["Dimension"];
            var slices = _store.Tables["Slice"];
            switch (r.ResourceTypeName)
            {
                // A case applies only when its type name, the Id's runtime type and the cube check
                // all agree. Otherwise the default case answers with an error, so a forbidden cube
                // looks the same as an unknown resource.
                case nameof(DimensionsQuickPreviewViewModel) when r.Id is string cubeId && MayUseCube(cubeId):
                    var preview = new DimensionsQuickPreviewViewModel();
                    foreach (var row in dimensions.Where(("CubeID", cubeId)))
                    {
                        // The parent is looked up by DimensionParentID within the same cube.
                        var parent = dimensions.Where(("CubeID", cubeId), ("DimensionID", dimensions.Get(row, "DimensionParentID"))).FirstOrDefault();
                        preview.DimensionsQuickPreview.Add(new DimensionWithParentNameViewModel
                        {
                            ID = dimensions.Get(row, "DimensionID"), Description = dimensions.Get(row, "Description"), FieldKey = dimensions.Get(row, "FieldName"),
                            DataType = dimensions.Get(row, "DataType"), ParentId = dimensions.Get(row, "DimensionParentID"), ParentName = parent == null ? null : dimensions.Get(parent, "Description"),
                        });
                    }
                    return new GetResourceResponse(true, preview, Ok());
                case nameof(SlicesByCubeViewModel) when r.Id is CubeEnvironmentViewModel cube && MayUseCube(cube.CubeID):
                    var byCube = new SlicesByCubeViewModel();
                    foreach (var row in slices.Where(("CubeID", cube.CubeID)))
                    {
                        // Slice parents are looked up by SliceID alone, across all cubes.
                        var parent = slices.Where(("SliceID", slices.Get(row, "ParentSliceID"))).FirstOrDefault();
                        // IsMainSlice holds only for the text "1". AverageRecordCount must parse
                        // as a long, or the call throws.
                        byCube.SlicesByCube.Add(new SliceViewModel
                        {
                            ID = slices.Get(row, "SliceID"), CubeID = cube.CubeID, Description = slices.Get(row, "Description"), IsMainSlice = slices.Get(row, "MainSlice") == "1",
                            ParentID = slices.Get(row, "ParentSliceID"), ParentName = parent == null ? null : slices.Get(parent, "Description"), RecordCount = long.Parse(slices.Get(row, "AverageRecordCount")),
                        });
                    }
                    return new GetResourceResponse(true, byCube, Ok());
                default:
                    // The id is serialised to JSON for the message, since it may be a string or a
                    // view model.
                    return new GetResourceResponse(false, null, Error($"No {r.ResourceTypeName} resource {JsonConvert.SerializeObject(r.Id)} for {Me.User.UserName}."));
            }
        }

        /// <summary>Stores the user's parameter page values; GetProcess hands them back as the defaults.</summary>
        public UpdateManyResourceResponse UpdateManyResource(UpdateManyResourceRequest r)
        {
            // Every resource must be a ProcessParameterViewModel, and the count check rejects a
            // mixed array. Every process must be available to the caller. Either all values are
            // stored or none are.
            var parameters = r.ResourceTypeName == nameof(ProcessParameterViewModel) ? r.Resources?.OfType<ProcessParameterViewModel>().ToList() : null;
            if (parameters == null || parameters.Count != r.Resources.Length || parameters.Any(p => Available(p.ProcessId.ToString()) == null))
                return new UpdateManyResourceResponse(false, null, Error($"These {r.ResourceTypeName} resources cannot be updated by {Me.User.UserName}."));
            foreach (var parameter in parameters)
                _parameters[Me.User.ID + "|" + parameter.ProcessId + "|" + parameter.ParameterName] = parameter.ParameterValue;
            return new UpdateManyResourceResponse(true, r.Resources, Ok());
        }

        // ---- Data access ----------------------------------------------------------------------

        public ExcelQueryInitializeResponse ExcelQueryInitialize(ExcelQueryInitializeRequest r)
        {
            var model = r.Model;
            var process = model == null ? null : Process(model.ProcessId);
            // The process must exist and be available either itself or through its
            // ParentProcessId. An EnvId, when given, must be one of the caller's.
            var error = model == null ? "No query was given."
                : process == null ? $"Process {model.ProcessId} does not exist."
                : Available(model.ProcessId) == null && Available(model.ParentProcessId) == null ? $"Process {model.ProcessId} is not available to {Me.User.UserName}."
                : !string.IsNullOrEmpty(model.EnvId) && Environment(model.EnvId) == null ? $"Environment {model.EnvId} is not authorized for {Me.User.UserName}."
                : null;
            if (error != null)
                return new ExcelQueryInitializeResponse { ErrorMessage = error };

            // A batch size of zero or less sends every row in one batch.
            var cursor = new Cursor { Session = _session.Token, BatchSize = r.BatchSize > 0 ? r.BatchSize : int.MaxValue };
            List<BISqlColumnMetaData> metaData;
            try
            {
                // The server's SQL has the process filter and the user's restriction as its where clause,
                // its variables from the query's environment or else the user's default one.
                var where = string.Join(" and ", new[] { process.ProcessWhere, Restriction(Me, process.ProcessId) }.Where(c => !string.IsNullOrWhiteSpace(c)).Select(c => "(" + c + ")"));
                // The where clause above keeps only the non-blank parts, each in parentheses:
                // filter Year=2020 and restriction Region='N' give "(Year=2020) and (Region='N')".
                // Without an EnvId, the caller's first default environment supplies the variables.
                var environmentId = string.IsNullOrEmpty(model.EnvId) ? Environments().FirstOrDefault(e => e.IsDefault)?.ID : model.EnvId;
                // A process with no stored rows is queried over an empty list rather than failing.
                cursor.Rows = Query.Run(process, _store.Rows.TryGetValue(process.ProcessId, out var rows) ? rows : new List<Dictionary<string, string>>(),
                    Resolve(environmentId ?? string.Empty, where), Me.DisplayLevel, model, out metaData);
            }
            catch (Exception ex) when (ex is InvalidOperationException || ex is System.Data.DataException)
            {
                // Only InvalidOperationException and DataException become an error message; any
                // other exception leaves the call.
                return new ExcelQueryInitializeResponse { ErrorMessage = ex.Message };
            }
            // The first batch goes out together with the metadata.
            var response = new ExcelQueryInitializeResponse { MetaData = metaData, Data = cursor.Next() };
            // Only a result with rows left is kept, under a new request token. A result that fits
            // in one batch leaves RequestToken unset.
            if (response.Data.HasMoreData)
                _cursors[response.RequestToken = NewToken()] = cursor;
            return response;
        }

        public ExcelQueryNextBatchResponse ExcelQueryNextBatch(ExcelQueryNextBatchRequest r)
        {
            // The token must belong to the caller's current session; a token from another session
            // is treated as unknown.
            if (r.RequestToken == null || !_cursors.TryGetValue(r.RequestToken, out var cursor) || cursor.Session != _session.Token)
                return new ExcelQueryNextBatchResponse { Data = new SmartCacheData { Data = new List<List<string>>(), Error = "No query has this request token." } };
            // A cancelled cursor answers once with WasCancelled and no rows. HasMoreData is then
            // false, so the cursor is removed below.
            var data = cursor.Rows == null ? new SmartCacheData { Data = new List<List<string>>(), WasCancelled = true } : cursor.Next();
            // The cursor goes as soon as a batch reports no more data, so a later call with its
            // token gets the unknown-token answer.
            if (!data.HasMoreData)
                _cursors.Remove(r.RequestToken);
            return new ExcelQueryNextBatchResponse { ExcelQueryNextBatchResult = true, Data = data };
        }

        /// <summary>Drops the rest of the result; the next batch asked for reports the cancel.</summary>
        public ExcelQueryCancelBatchResponse ExcelQueryCancelBatch(ExcelQueryCancelBatchRequest r)
        {
            // Only the caller's own session may cancel. The cursor is kept with its rows set to
            // null, and ExcelQueryNextBatch removes it.
            var found = r.RequestToken != null && _cursors.TryGetValue(r.RequestToken, out var cursor) && cursor.Session == _session.Token;
            if (found)
                _cursors[r.RequestToken].Rows = null;
            return new ExcelQueryCancelBatchResponse { ExcelQueryCancelBatchResult = found };
        }

        /// <summary>
        /// Global dimensions need no cube check; the matching rows come back as JSON text.
        /// </summary>
        public SQLLoadGetSingleObjectResponse SQLLoadGetSingleObject(SQLLoadGetSingleObjectRequest r) =>
            new SQLLoadGetSingleObjectResponse(true, Rows("GlobalDimension", ("GlobalDimensionID", r.PsKey)), Ok());

        public SQLLoadGetSingleObjectCubeResponse SQLLoadGetSingleObjectCube(SQLLoadGetSingleObjectCubeRequest r) => MayUseCube(r.PsKey)
            ? new SQLLoadGetSingleObjectCubeResponse(true, Rows("Cube", ("CubeID", r.PsKey)), Ok()) : new SQLLoadGetSingleObjectCubeResponse(false, null, CubeNotAvailable(r.PsKey));

        /// <summary>
        /// PlKey is turned into text to compare with the DimensionID column.
        /// </summary>
        public SQLLoadGetSingleObjectDimensionResponse SQLLoadGetSingleObjectDimension(SQLLoadGetSingleObjectDimensionRequest r) => MayUseCube(r.CudeId)
            ? new SQLLoadGetSingleObjectDimensionResponse(true, Rows("Dimension", ("CubeID", r.CudeId), ("DimensionID", r.PlKey.ToString())), Ok())
            : new SQLLoadGetSingleObjectDimensionResponse(false, null, CubeNotAvailable(r.CudeId));

        /// <summary>All dimensions of the cube, or only its star dimensions.</summary>
        public SQLLoadGetAllObjectsDimensionResponse SQLLoadGetAllObjectsDimension(SQLLoadGetAllObjectsDimensionRequest r) => MayUseCube(r.CubeId)
            ? new SQLLoadGetAllObjectsDimensionResponse(true, Rows("Dimension", ("CubeID", r.CubeId), ("DimensionType", r.IsSTAR_DIMENSION ? "STAR" : null)), Ok())
            : new SQLLoadGetAllObjectsDimensionResponse(false, null, CubeNotAvailable(r.CubeId));

        /// <summary>One slice of the cube, or all of them when no key is given.</summary>
        public SQLLoadGetObjectSliceResponse SQLLoadGetObjectSlice(SQLLoadGetObjectSliceRequest r) => MayUseCube(r.CubeId)
            ? new SQLLoadGetObjectSliceResponse(true, Rows("Slice", ("CubeID", r.CubeId), ("SliceID", r.PlKey?.ToString())), Ok())
            : new SQLLoadGetObjectSliceResponse(false, null, CubeNotAvailable(r.CubeId));

        /// <summary>The data source answers when it is in an environment of the user and has credentials, its own or the user's.</summary>
        public ValidateDataSourceResponse ValidateDataSource(ValidateDataSourceRequest r)
        {
            // The cast gives null for any other IDataSource type, which then fails like a missing
            // data source.
            var dataSource = Environment(r.EnvID)?.GetDataSource(r.DataSourceID) as DataSourceEntity;
            // The data source passes with its own profile, or with credentials this same user set
            // through SetServerCredentials; no connection is attempted.
            var error = dataSource == null ? $"Data source {r.DataSourceID} is not in environment {r.EnvID} for {Me.User.UserName}."
                : dataSource.Profile == null && !_credentials.ContainsKey(CredentialKey(r.EnvID, r.DataSourceID)) ? $"No credentials are set for data source {r.DataSourceID}."
                : null;
            return new ValidateDataSourceResponse(error == null, error == null ? Ok() : Error(error));
        }

        public SetServerCredentialsResponse SetServerCredentials(SetServerCredentialsRequest r)
        {
            // A null profile is refused. A later call for the same user, environment and data
            // source replaces the stored profile.
            if (Environment(r.EnvID)?.GetDataSource(r.DataSourceID) == null || r.Profile == null)
                return new SetServerCredentialsResponse(Error($"Data source {r.DataSourceID} is not in environment {r.EnvID} for {Me.User.UserName}."));
            _credentials[CredentialKey(r.EnvID, r.DataSourceID)] = r.Profile;
            return new SetServerCredentialsResponse(Ok());
        }

        // ---- Auth services (single sign-on) ---------------------------------------------------

        [Anonymous]
        public GetAllEnabledAuthServicesResponse GetAllEnabledAuthServices(GetAllEnabledAuthServicesRequest r) => IsPath(r.CpPath)
            ? new GetAllEnabledAuthServicesResponse(true, _store.AuthServices.Where(s => s.IsEnabled && (r.ShowAdmin || !s.AdminOnly)).ToArray(), _store.BasicLoginEnabled, Ok())
            : new GetAllEnabledAuthServicesResponse(false, null, false, Error($"No central point {r.CpPath}."));

        /// <summary>
        /// Only an enabled service on this central point's path is found, so a disabled one looks
        /// unknown.
        /// </summary>
        [Anonymous]
        public GetAuthServiceConfigAnonymouslyResponse GetAuthServiceConfigAnonymously(GetAuthServiceConfigAnonymouslyRequest r) => AuthService(r.CpPath, r.ServiceId) is BaseAuthServiceViewModel service
            ? new GetAuthServiceConfigAnonymouslyResponse(true, service, Ok()) : new GetAuthServiceConfigAnonymouslyResponse(false, null, Error($"No enabled service {r.ServiceId}."));

        [Anonymous]
        public GetAuthServiceUserNameAnonymouslyResponse GetAuthServiceUserNameAnonymously(GetAuthServiceUserNameAnonymouslyRequest r)
        {
            // Finds the user whose ExternalIds entry for this service holds the external
            // identifier, compared without case.
            var user = AuthService(r.CpPath, r.ServiceId) == null ? null
                : _store.Users.FirstOrDefault(u => u.ExternalIds.TryGetValue(r.ServiceId, out var id) && string.Equals(id, r.ExternalUserIdentifier, StringComparison.OrdinalIgnoreCase));
            if (user == null)
                return new GetAuthServiceUserNameAnonymouslyResponse(false, null, Error($"No user is known as {r.ExternalUserIdentifier} at {r.ServiceId}."));
            // Records the mapping so that one password-less login of this user through this
            // service id succeeds. Repeated calls store the entry only once.
            _signedOn.Add(r.ServiceId + "|" + user.User.UserName);
            return new GetAuthServiceUserNameAnonymouslyResponse(true, user.User.UserName, Ok());
        }

        // ---- Environment, reporting tree, view --------------------------------------------------

        public LoadUserAuthorizedEnvironmentsResponse LoadUserAuthorizedEnvironments(LoadUserAuthorizedEnvironmentsRequest r) =>
            new LoadUserAuthorizedEnvironmentsResponse(true, Environments().ToArray(), Ok());

        /// <summary>
        /// A null DataSourceId is looked for as the empty string.
        /// </summary>
        public GetEnvironmentsByDataSourceIDResponse GetEnvironmentsByDataSourceID(GetEnvironmentsByDataSourceIDRequest r) =>
            new GetEnvironmentsByDataSourceIDResponse(true, Environments().Where(e => e.DataSources.ContainsKey(r.DataSourceId ?? string.Empty)).ToArray(), Ok());

        /// <summary>
        /// Returns only the trees whose id is in the caller's ReportingTrees.
        /// </summary>
        public GetAllReportingTreesResponse GetAllReportingTrees(GetAllReportingTreesRequest r) =>
            new GetAllReportingTreesResponse(true, _store.ReportingTrees.Where(t => Me.ReportingTrees.Contains(t.Id)).ToArray(), Ok());

        /// <summary>
        /// Nodes come back ordered by NodeOrder.
        /// </summary>
        public GetReportingTreeNodesResponse GetReportingTreeNodes(GetReportingTreeNodesRequest r) => Me.ReportingTrees.Contains(r.ReportingTreeId)
            ? new GetReportingTreeNodesResponse(true, _store.ReportingTreeNodes.Where(n => n.ReportingTreeId == r.ReportingTreeId).OrderBy(n => n.NodeOrder).ToArray(), Ok())
            : new GetReportingTreeNodesResponse(false, null, Error($"Reporting tree {r.ReportingTreeId} is not available to {Me.User.UserName}."));

        /// <summary>The views of the process published for everyone, for the user or for one of the user's groups.</summary>
        public LoadDrataliaViewsByProcessResponse LoadDrataliaViewsByProcess(LoadDrataliaViewsByProcessRequest r) => Available(r.ProcessId) == null
            ? new LoadDrataliaViewsByProcessResponse(new ViewEntity[0], NotAvailable(r.ProcessId))
            : new LoadDrataliaViewsByProcessResponse(_store.Views.Where(v => v.ProcessId == r.ProcessId && (string.IsNullOrEmpty(v.PublishFor)
                || string.Equals(v.PublishFor, Me.User.UserName, StringComparison.OrdinalIgnoreCase) || (Me.User.Groups?.Contains(v.PublishFor) ?? false))).ToArray(), Ok());

        /// <summary>
        /// Every caller gets the same app links.
        /// </summary>
        public LoadAppLinksResponse LoadAppLinks(LoadAppLinksRequest r) => new LoadAppLinksResponse(true, _store.AppLinks.ToArray(), Ok());

        // ---- Helpers ------------------------------------------------------------------------------

        private static string NewToken()
        {
            // 24 random bytes give 32 base64 characters with no '=' padding. Replacing '+' and '/'
            // with '-' and '_' makes the token URL-safe.
            var bytes = new byte[24];
            using (var random = RandomNumberGenerator.Create())
                random.GetBytes(bytes);
            return Convert.ToBase64String(bytes).Replace('+', '-').Replace('/', '_');
        }

        private string Open(UserData user)
        {
            var session = new Session { Token = NewToken(), User = user };
            _sessions[session.Token] = session;
            return session.Token;
        }

        private string Remember(UserData user)
        {
            var token = NewToken();
            _rememberMe[token] = user;
            return token;
        }

        /// <summary>
        /// Compares the path without case.
        /// </summary>
        private bool IsPath(string path) => string.Equals(path, _store.CentralPoint.Path, StringComparison.OrdinalIgnoreCase);

        private UserData UserByName(string name) => _store.Users.FirstOrDefault(u => string.Equals(u.User.UserName, name, StringComparison.OrdinalIgnoreCase));

        /// <summary>The user with this id, if the caller may see their rights: themselves, or anyone for a security officer.</summary>
        private UserData Visible(string userId)
        {
            var user = _store.Users.FirstOrDefault(u => u.User.ID == userId);
            // Gives null both for an unknown id and for someone else's id without security officer
            // rights, so callers cannot tell the two apart.
            return user == Me || Me.IsSecurityOfficer ? user : null;
        }

        private CentralPointEntityForExcelAddIn CentralPointFor(UserData user)
        {
            var cp = _store.CentralPoint;
            return new CentralPointEntityForExcelAddIn
            {
                ID = cp.ID, Description = cp.Description, ShortDescription = cp.ShortDescription, Location = new LocationEntity { PathName = cp.Path },
                WebURL = cp.WebURL, IsDefault = cp.IsDefault, ExternalUrls = cp.ExternalUrls, UserName = user?.User.UserName,
            };
        }

        private ProcessEntity Process(string id) => _store.Processes.FirstOrDefault(p => p.ProcessId == id);

        /// <summary>
        /// A process is available only when its id is in the caller's own list and the store still
        /// has it.
        /// </summary>
        private ProcessEntity Available(string id) => id != null && Me.Processes.Contains(id) ? Process(id) : null;

        /// <summary>
        /// A cube is usable when any of the caller's processes still in the store has it as its
        /// OLAP cube guid; processes without OLAP settings are skipped.
        /// </summary>
        private bool MayUseCube(string cubeId) => cubeId != null && Me.Processes.Select(Process).Any(p => p?.Olap?.CubeGuid == cubeId);

        /// <summary>
        /// The environment must be listed for the caller and exist in the store.
        /// </summary>
        private EnvironmentEntity Environment(string id) => id != null && Me.Environments.Contains(id) ? _store.Environments.FirstOrDefault(e => e.ID == id) : null;

        /// <summary>The user's environments, their data sources without the stored credentials.</summary>
        private IEnumerable<EnvironmentEntity> Environments() => _store.Environments.Where(e => Me.Environments.Contains(e.ID)).Select(e => new EnvironmentEntity
        {
            ID = e.ID, Description = e.Description, ShortDescription = e.ShortDescription, IsDefault = e.IsDefault, Color = e.Color,
            DataSources = e.DataSources.ToDictionary(d => d.Key, d => (IDataSource)WithoutProfile((DataSourceEntity)d.Value)),
        });

        private static DataSourceEntity WithoutProfile(DataSourceEntity dataSource)
        {
            // The ID is set on the copy explicitly after the conversion; the profile stays only on
            // the stored entity.
            var copy = dataSource.ToDataSourceEntityWithoutProfile();
            copy.ID = dataSource.ID;
            return copy;
        }

        /// <summary>
        /// Gives an empty string, not null, when the user has no restriction for the process, so
        /// callers can drop it as blank.
        /// </summary>
        private static string Restriction(UserData user, string processId) => user.Restrictions.TryGetValue(processId, out var restriction) ? restriction : string.Empty;

        /// <summary>
        /// Names are looked up with their @@ prefix, because Resolve passes the whole match. An
        /// unknown environment or name gives null, and Resolve then keeps the text as written.
        /// </summary>
        private string Variable(string environmentId, string name) =>
            name != null && _store.Variables.TryGetValue(environmentId, out var variables) && variables.TryGetValue(name, out var value) ? value : null;

        /// <summary>Puts each known @@variable's value of the environment in its place.</summary>
        private string Resolve(string environmentId, string text) =>
            text == null ? null : Regex.Replace(text, @"@@\w+", m => Variable(environmentId, m.Value) ?? m.Value);

        private BIProcess ToBIProcess(ProcessEntity process)
        {
            // The parameters page is deep-copied before the saved values are written, so the
            // stored process keeps its own defaults and each user sees only their own saved
            // values.
            var result = new BIProcess(process);
            if (process.ParametersPage is ProcessParametersPageEntity page)
            {
                result.ParametersPage = page.DeepCopy();
                foreach (var parameter in result.ParametersPage.Parameters)
                    if (_parameters.TryGetValue(Me.User.ID + "|" + process.ProcessId + "|" + parameter.Name, out var value))
                        parameter.DefaultValue = value;
            }
            return result;
        }

        private BaseAuthServiceViewModel AuthService(string cpPath, string serviceId) =>
            IsPath(cpPath) ? _store.AuthServices.FirstOrDefault(s => s.IsEnabled && s.Id == serviceId) : null;

        /// <summary>
        /// Serialises the matching rows of the named table to JSON text. The conditions go to the
        /// table's Where as given, null values included.
        /// </summary>
        private string Rows(string table, params (string Column, string Value)[] conditions) => JsonConvert.SerializeObject(_store.Tables[table].Where(conditions));

        /// <summary>
        /// The key starts with the caller's id, so credentials one user sets are looked up only for
        /// that user.
        /// </summary>
        private string CredentialKey(string environmentId, string dataSourceId) => Me.User.ID + "|" + environmentId + "|" + dataSourceId;

        private static EventEntity Ok() => new EventEntity();

        private static EventEntity Error(string message) => new EventEntity { Errors = { new ErrorEntity(message) } };

        private EventEntity NotAvailable(string processId) => Error($"Process {processId} is not available to {Me.User.UserName}.");

        private EventEntity NotAuthorized(string environmentId) => Error($"Environment {environmentId} is not authorized for {Me.User.UserName}.");

        private EventEntity CubeNotAvailable(string cubeId) => Error($"Cube {cubeId} is not available to {Me.User.UserName}.");

        private sealed class Session
        {
            public string Token;
            public UserData User;
        }

        /// <summary>
        /// Position counts the rows already sent. Session holds the token of the session that ran
        /// the query, and only that session may read or cancel the cursor.
        /// </summary>
        private sealed class Cursor
        {
            public string Session;
            public int BatchSize;
            public int Position;
            /// <summary>Null once the query is cancelled.</summary>
            public List<List<string>> Rows;

            public SmartCacheData Next()
            {
                // For example, 250 rows with batch size 100 give batches of 100, 100 and 50, with
                // HasMoreData true, true and then false.
                var data = Rows.Skip(Position).Take(BatchSize).ToList();
                Position += data.Count;
                return new SmartCacheData { Data = data, HasMoreData = Position < Rows.Count };
            }
        }
    }
}
