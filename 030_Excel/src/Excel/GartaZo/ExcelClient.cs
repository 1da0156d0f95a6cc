namespace Excel.GartaZo
{
    using System = global::System;

    /// <summary>Central Point Interactions</summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("NSwag", "13.20.0.0 (NJsonSchema v10.9.0.0 (Newtonsoft.Json v11.0.0.0))")]
    public interface IDrataliaExcelCentralPointClient
    {
        /// <summary>
        /// Used to confirm if the user is allowed to use the product. Also
        /// binds the user and product to the current session as the product id can change
        /// from the first call.  
        /// </summary>
        /// <param name="initOnly"></param>
        /// <returns>
        /// The status of CPoint
        /// </returns>
        BICoreModels.ServiceModels.CanIUseTheProductResponse CanIUseTheProduct(bool initOnly);
        
        /// <summary>
        /// Used to confirm if the user is allowed to use the product. Also
        /// binds the user and product to the current session as the product id can change
        /// from the first call.  
        /// </summary>
        /// <param name="initOnly"></param>
        /// <returns>
        /// The status of CPoint
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.CanIUseTheProductResponse> CanIUseTheProductAsync(bool initOnly, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Bi-direction call that serves the Keep-Alive function and also serves
        /// to let the client know if the session has a login restriction
        /// </summary>
        /// <returns>
        /// The status of CPoint
        /// </returns>
        BICoreModels.ServiceModels.AscertainConnectionForExcelAddInResponse AscertainConnection();
        
        /// <summary>
        /// Bi-direction call that serves the Keep-Alive function and also serves
        /// to let the client know if the session has a login restriction
        /// </summary>
        /// <returns>
        /// The status of CPoint
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.AscertainConnectionForExcelAddInResponse> AscertainConnectionAsync(System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Used when the application was closed for major reasons i.e.
        /// browser crash, system error, etc.  This is not used on a normal
        /// logout
        /// </summary>
        /// <returns>
        /// The status of CPoint
        /// </returns>
        BICoreModels.ServiceModels.PostConnectionEvictionResponse PostConnectEviction();
        
        /// <summary>
        /// Used when the application was closed for major reasons i.e.
        /// browser crash, system error, etc.  This is not used on a normal
        /// logout
        /// </summary>
        /// <returns>
        /// The status of CPoint
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.PostConnectionEvictionResponse> PostConnectEvictionAsync(System.Threading.CancellationToken cancellationToken = default);
        /// <summary>
        /// Used for the Excel addin to get version information of the server to determine 
        /// if user is compatible  
        /// </summary>
        /// <returns>Version information in a string format</returns>
        BICoreModels.ServiceModels.DrataliaVersionInfoResponse GetSessionInfo();

        /// <summary>
        /// Used for the Excel addin to get version information of the server to determine 
        /// if user is compatible  
        /// </summary>
        /// <returns>Version information in a string format</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.DrataliaVersionInfoResponse> GetSessionInfoAsync(System.Threading.CancellationToken cancellationToken = default);
    }

    /// <summary>Authentication Interactions</summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("NSwag", "13.20.0.0 (NJsonSchema v10.9.0.0 (Newtonsoft.Json v11.0.0.0))")]
    public interface IDrataliaExcelAuthClient
    {
        /// <summary>Verifies the user's credentials and returns the result</summary>
        /// <param name="request">The objects to be authenticated</param>
        /// <returns>The result</returns>
        BICoreModels.ServiceModels.ConnectForExcelAddInResponse Authenticate(BICoreModels.ServiceModels.ConnectForExcelAddInRequest request);
        
        /// <summary>Verifies the user's credentials and returns the result</summary>
        /// <param name="request">The objects to be authenticated</param>
        /// <returns>The result</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.ConnectForExcelAddInResponse> AuthenticateAsync(BICoreModels.ServiceModels.ConnectForExcelAddInRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Verifies the user's credentials and returns the Sm token  needed
        /// for all functionality  
        /// </summary>
        /// <param name="request">The fragment used to login the user and connect them to everything</param>
        /// <returns>
        /// The result
        /// </returns>
        BICoreModels.ServiceModels.ConnectForExcelWithRememberMeResponse AuthenticateWithRememberMe(BICoreModels.ServiceModels.ConnectForExcelWithRememberMeRequest request);
        
        /// <summary>
        /// Verifies the user's credentials and returns the Sm token  needed
        /// for all functionality  
        /// </summary>
        /// <param name="request">The fragment used to login the user and connect them to everything</param>
        /// <returns>
        /// The result
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.ConnectForExcelWithRememberMeResponse> AuthenticateWithRememberMeAsync(BICoreModels.ServiceModels.ConnectForExcelWithRememberMeRequest request, System.Threading.CancellationToken cancellationToken = default);
        /// <summary>Resets and sends password for a user.</summary>
        /// <returns>The result</returns>
        BICoreModels.ServiceModels.ResetAndSendPasswordResponse ResetAndSendPassword(BICoreModels.ServiceModels.ResetAndSendPasswordRequest request);
        
        /// <summary>Resets and sends password for a user.</summary>
        /// <returns>The result</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.ResetAndSendPasswordResponse> ResetAndSendPasswordAsync(BICoreModels.ServiceModels.ResetAndSendPasswordRequest request, System.Threading.CancellationToken cancellationToken = default);


        /// <summary>
        /// Used to nest the textbox on the initial login for the excel addin
        /// </summary>
        /// <param name="request"></param>
        /// <returns>
        ///   <para>Allows a user to be enabled with a Forever token.</para>
        /// </returns>
        BICoreModels.ServiceModels.KeepMeSignedInForExcelAddInResponse KeepMeSignedIn(BICoreModels.ServiceModels.KeepMeSignedInForExcelAddInRequest request);
        
        /// <summary>
        /// Used to nest the textbox on the initial login for the excel addin
        /// </summary>
        /// <param name="request"></param>
        /// <returns>
        ///   <para>Allows a user to be enabled with a Forever token.</para>
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.KeepMeSignedInForExcelAddInResponse> KeepMeSignedInAsync(BICoreModels.ServiceModels.KeepMeSignedInForExcelAddInRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Removes the Remember Me for the excel user
        /// </summary>
        /// <param name="request"></param>
        BICoreModels.ServiceModels.LogoutResponse Logout(BICoreModels.ServiceModels.LogoutRequest request);
        
        /// <summary>
        /// Removes the Remember Me for the excel user
        /// </summary>
        /// <param name="request"></param>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.LogoutResponse> LogoutAsync(BICoreModels.ServiceModels.LogoutRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <param name="hostname">The name of the hostname which must match the name in Dratalia</param>
        /// <returns>The hostname is valid and has access to the system.</returns>
        BICoreModels.ServiceModels.GetByHostNameForExcelAddInResponse GetByHostName(string hostname);
        
        /// <param name="hostname">The name of the hostname which must match the name in Dratalia</param>
        /// <returns>The hostname is valid and has access to the system.</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetByHostNameForExcelAddInResponse> GetByHostNameAsync(string hostname, System.Threading.CancellationToken cancellationToken = default);

        BICoreModels.ServiceModels.GetByPathForExcelAddInResponse GetByPath(BICoreModels.ServiceModels.GetByPathForExcelAddInRequest request);

        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetByPathForExcelAddInResponse> GetByPathAsync(BICoreModels.ServiceModels.GetByPathForExcelAddInRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>Returns central point configuration</summary>
        /// <returns>The result</returns>
        BICoreModels.ServiceModels.CentralPointDescriptionResponse GetCentralPointDescription();
        
        /// <summary>Returns central point configuration</summary>
        /// <returns>The result</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.CentralPointDescriptionResponse> GetCentralPointDescriptionAsync(System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Used to validate the registration key on the initial load
        /// </summary>
        /// <param name="request"></param>
        /// <returns>
        /// Yes/No that the token is valid or not
        /// </returns>
        BICoreModels.ServiceModels.IsTokenValidForExcelAddInResponse IsTokenValid(BICoreModels.ServiceModels.IsTokenValidForExcelAddInRequest request);
        
        /// <summary>
        /// Used to validate the registration key on the initial load
        /// </summary>
        /// <param name="request"></param>
        /// <returns>
        /// Yes/No that the token is valid or not
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.IsTokenValidForExcelAddInResponse> IsTokenValidAsync(BICoreModels.ServiceModels.IsTokenValidForExcelAddInRequest request, System.Threading.CancellationToken cancellationToken = default);
    }

    /// <summary>Configure an auth service each user has for Excel</summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("NSwag", "13.20.0.0 (NJsonSchema v10.9.0.0 (Newtonsoft.Json v11.0.0.0))")]
    public interface IDrataliaExcelAuthServiceClient
    {
        /// <param name="request">The objects to be authenticated</param>
        /// <returns>All authentication services that are enabled</returns>
        BICoreModels.ServiceModels.GetAllEnabledAuthServicesResponse GetAllEnabledAuthServices(BICoreModels.ServiceModels.GetAllEnabledAuthServicesRequest request);
        
        /// <param name="request">The objects to be authenticated</param>
        /// <returns>All authentication services that are enabled</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetAllEnabledAuthServicesResponse> GetAllEnabledAuthServicesAsync(BICoreModels.ServiceModels.GetAllEnabledAuthServicesRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <param name="request">The objects to be authenticated</param>
        /// <returns>The Auth service config information is retrieved and returned based on the enum type passed in</returns>
        BICoreModels.ServiceModels.GetAuthServiceConfigAnonymouslyResponse GetAuthServiceConfigAnonymously(BICoreModels.ServiceModels.GetAuthServiceConfigAnonymouslyRequest request);
        
        /// <param name="request">The objects to be authenticated</param>
        /// <returns>The Auth service config information is retrieved and returned based on the enum type passed in</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetAuthServiceConfigAnonymouslyResponse> GetAuthServiceConfigAnonymouslyAsync(BICoreModels.ServiceModels.GetAuthServiceConfigAnonymouslyRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <param name="request">The objects to be authenticated</param>
        /// <returns>Returns the username for the user in the auth service. Anonymous.</returns>
        BICoreModels.ServiceModels.GetAuthServiceUserNameAnonymouslyResponse GetAuthServiceUserNameAnonymously(BICoreModels.ServiceModels.GetAuthServiceUserNameAnonymouslyRequest request);
        
        /// <param name="request">The objects to be authenticated</param>
        /// <returns>Returns the username for the user in the auth service. Anonymous.</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetAuthServiceUserNameAnonymouslyResponse> GetAuthServiceUserNameAnonymouslyAsync(BICoreModels.ServiceModels.GetAuthServiceUserNameAnonymouslyRequest request, System.Threading.CancellationToken cancellationToken = default);
    }

    /// <summary>Retrieval and Handling of Processes for Excel Add-In</summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("NSwag", "13.20.0.0 (NJsonSchema v10.9.0.0 (Newtonsoft.Json v11.0.0.0))")]
    public interface IDrataliaExcelProcessClient
    {
        /// <summary>
        /// Used to get the data source id for a process usually called from AWS
        /// </summary>
        /// <param name="processId">Id of the process</param>
        /// <returns>
        /// ID for the enviornment of the process
        /// </returns>
        BICoreModels.ServiceModels.GetProcessDataSourceIDResponse GetProcessDataSourceID(string processId);
        
        /// <summary>
        /// Used to get the data source id for a process usually called from AWS
        /// </summary>
        /// <param name="processId">Id of the process</param>
        /// <returns>
        /// ID for the enviornment of the process
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetProcessDataSourceIDResponse> GetProcessDataSourceIDAsync(string processId, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Returns the process at runtime it will resolve the filter with the users
        /// context.
        /// </summary>
        /// <param name="envId"></param>
        /// <param name="processId">Id of the process</param>
        /// <returns>
        /// All process information used for ad hoc and design
        /// </returns>
        BICoreModels.ServiceModels.GetProcessResponse GetProcess(string envId, string processId, bool isForDesign);
        
        /// <summary>
        /// Returns the process at runtime it will resolve the filter with the users
        /// context.
        /// </summary>
        /// <param name="envId"></param>
        /// <param name="processId">Id of the process</param>
        /// <returns>
        /// All process information used for ad hoc and design
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetProcessResponse> GetProcessAsync(string envId, string processId, bool isForDesign, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Returns the process sql statement. Note: Only the Where Clause is resolved
        /// </summary>
        /// <param name="processId"></param>
        /// <returns>
        /// The SQL statement as a string
        /// </returns>
        BICoreModels.ServiceModels.GetProcessSqlStatementResponse GetProcessSqlStatement(string processId, BICoreModels.DataSourceType ds, BICoreModels.FieldDelimiter fieldDelimiter);
        
        /// <summary>
        /// Returns the process sql statement. Note: Only the Where Clause is resolved
        /// </summary>
        /// <param name="processId"></param>
        /// <returns>
        /// The SQL statement as a string
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetProcessSqlStatementResponse> GetProcessSqlStatementAsync(string processId, BICoreModels.DataSourceType ds, BICoreModels.FieldDelimiter fieldDelimiter, System.Threading.CancellationToken cancellationToken = default);
        
        /// <summary>
        /// Returns the process sql statement. Note: Only the Where Clause is resolved
        /// </summary>
        /// <param name="processId"></param>
        /// <returns>
        /// The SQL statement as a string
        /// </returns>
        BICoreModels.ServiceModels.GetProcessFromResponse GetProcessFrom(string processId, BICoreModels.DataSourceType ds, BICoreModels.FieldDelimiter fieldDelimiter);
        
        /// <summary>
        /// Returns the process sql statement. Note: Only the Where Clause is resolved
        /// </summary>
        /// <param name="processId"></param>
        /// <returns>
        /// The SQL statement as a string
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetProcessFromResponse> GetProcessFromAsync(string processId, BICoreModels.DataSourceType ds, BICoreModels.FieldDelimiter fieldDelimiter, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Returns the process sql statement. Note: Resolves the full
        /// SQL statement. Not the best practice to use.
        /// </summary>
        /// <param name="request"></param>
        /// <returns>
        /// The SQL statement as a string
        /// </returns>
        BICoreModels.ServiceModels.GetProcessSqlStringResolvedResponse GetProcessSqlStringResolved(BICoreModels.ServiceModels.GetProcessSqlStringResolvedRequest request);
        
        /// <summary>
        /// Returns the process sql statement. Note: Resolves the full
        /// SQL statement. Not the best practice to use.
        /// </summary>
        /// <param name="request"></param>
        /// <returns>
        /// The SQL statement as a string
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetProcessSqlStringResolvedResponse> GetProcessSqlStringResolvedAsync(BICoreModels.ServiceModels.GetProcessSqlStringResolvedRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Returns the process based on the prompt nickname  
        /// </summary>
        /// <param name="envId"></param>
        /// <param name="promptNickname"></param>
        /// <returns>
        /// All process information used for ad hoc and design
        /// </returns>
        BICoreModels.ServiceModels.GetProcessByPromptNicknameResponse GetProcessByPromptNickname(string envId, string promptNickname);
        
        /// <summary>
        /// Returns the process based on the prompt nickname  
        /// </summary>
        /// <param name="envId"></param>
        /// <param name="promptNickname"></param>
        /// <returns>
        /// All process information used for ad hoc and design
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetProcessByPromptNicknameResponse> GetProcessByPromptNicknameAsync(string envId, string promptNickname, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Returns the process order by statement.
        /// </summary>
        /// <param name="processId"></param>
        /// <returns>
        /// The SQL statement as a string
        /// </returns>
        BICoreModels.ServiceModels.GetProcessOrderByResponse GetProcessOrderBy(string processId);
        
        /// <summary>
        /// Returns the process order by statement.
        /// </summary>
        /// <param name="processId"></param>
        /// <returns>
        /// The SQL statement as a string
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetProcessOrderByResponse> GetProcessOrderByAsync(string processId, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>Retrieve the values from a variable.</summary>
        /// <param name="envId">Id of environment</param>
        /// <param name="variableId">Id of variable</param>
        /// <returns>List of values of the variable</returns>
        BICoreModels.ServiceModels.GetVariableValueResponse GetVariableValue(string envId, string variableId);
        
        /// <summary>Retrieve the values from a variable.</summary>
        /// <param name="envId">Id of environment</param>
        /// <param name="variableId">Id of variable</param>
        /// <returns>List of values of the variable</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetVariableValueResponse> GetVariableValueAsync(string envId, string variableId, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Sends micro-flow stored procedure to DB and returns result
        /// </summary>
        /// <param name="request">Passed body from excel. Generally should not be used over SQL sent.</param>
        /// <returns>
        /// Ok if success. Error if failed
        /// </returns>
        BICoreModels.ServiceModels.ExecuteStoredProcedureResponse ExecuteStoredProcedure(BICoreModels.ServiceModels.ExecuteStoredProcedureRequest request);
        
        /// <summary>
        /// Sends micro-flow stored procedure to DB and returns result
        /// </summary>
        /// <param name="request">Passed body from excel. Generally should not be used over SQL sent.</param>
        /// <returns>
        /// Ok if success. Error if failed
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.ExecuteStoredProcedureResponse> ExecuteStoredProcedureAsync(BICoreModels.ServiceModels.ExecuteStoredProcedureRequest request, System.Threading.CancellationToken cancellationToken = default);
    }

    /// <summary>Allow for retrieval of bulk models that are WRITTEN to the server in one compiled array that AWS side can understand</summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("NSwag", "13.20.0.0 (NJsonSchema v10.9.0.0 (Newtonsoft.Json v11.0.0.0))")]
    public interface IDrataliaExcelResourceClient
    {
        /// <summary>Returns auth service object</summary>
        /// <param name="id">The id the object to be found</param>
        /// <param name="resourceTypeName">The enum of the object. Which object will it be</param>
        /// <returns>The result</returns>
        BICoreModels.ServiceModels.GetResourceResponse GetResource(object id, string resourceTypeName);
        
        /// <summary>Returns auth service object</summary>
        /// <param name="id">The id the object to be found</param>
        /// <param name="resourceTypeName">The enum of the object. Which object will it be</param>
        /// <returns>The result</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetResourceResponse> GetResourceAsync(object id, string resourceTypeName, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Is used to save process restrictions that were dynamically set from the expression editor
        /// This is the portion that will send back logiB
        /// </summary>
        /// <param name="request">The user information</param>
        /// <returns>
        /// An empty request to signal a 200 response
        /// </returns>
        BICoreModels.ServiceModels.UpdateManyResourceResponse UpdateManyResource(BICoreModels.ServiceModels.UpdateManyResourceRequest request);
        
        /// <summary>
        /// Is used to save process restrictions that were dynamically set from the expression editor
        /// This is the portion that will send back logiB
        /// </summary>
        /// <param name="request">The user information</param>
        /// <returns>
        /// An empty request to signal a 200 response
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.UpdateManyResourceResponse> UpdateManyResourceAsync(BICoreModels.ServiceModels.UpdateManyResourceRequest request, System.Threading.CancellationToken cancellationToken = default);
    }

    /// <summary>User Processes, Permissions and Miscellaneous data that is needed for AWS</summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("NSwag", "13.20.0.0 (NJsonSchema v10.9.0.0 (Newtonsoft.Json v11.0.0.0))")]
    public interface IDrataliaExcelSecurityClient
    {
        /// <summary>
        /// Returns the processes that are available to a user and/or are published
        /// </summary>
        /// <param name="userId">The id the object to be found</param>
        /// <returns>List of all compiled processes and their relevant information</returns>
        BICoreModels.ServiceModels.GetProcessesAvailableToUserAndPublishedForExcelResponse GetProcessesAvailableToUserAndPublishedForExcel(string userId);
        
        /// <summary>
        /// Returns the processes that are available to a user and/or are published
        /// </summary>
        /// <param name="userId">The id the object to be found</param>
        /// <returns>List of all compiled processes and their relevant information</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetProcessesAvailableToUserAndPublishedForExcelResponse> GetProcessesAvailableToUserAndPublishedForExcelAsync(string userId, System.Threading.CancellationToken cancellationToken = default);

        /// <returns>List of all compiled processes and their relevant information</returns>
        BICoreModels.ServiceModels.GetProcessesAvailableToUserResponse GetProcessesAvailableToUser();
        
        /// <returns>List of all compiled processes and their relevant information</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetProcessesAvailableToUserResponse> GetProcessesAvailableToUserAsync(System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Returns the process permissions for each process structured by
        /// Row Columns
        /// </summary>
        /// <param name="processId">The id of the process</param>
        /// <param name="userId">The id the user</param>
        /// <returns>
        ///   <para>List of all compiled processes and their relevant</para>
        ///   <para>information</para>
        /// </returns>
        BICoreModels.ServiceModels.GetProcessRestrictionsResponse GetProcessRestrictions(string processId, string userId);
        
        /// <summary>
        /// Returns the process permissions for each process structured by
        /// Row Columns
        /// </summary>
        /// <param name="processId">The id of the process</param>
        /// <param name="userId">The id the user</param>
        /// <returns>
        ///   <para>List of all compiled processes and their relevant</para>
        ///   <para>information</para>
        /// </returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetProcessRestrictionsResponse> GetProcessRestrictionsAsync(string processId, string userId, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>Retrieves the global permissions for a user for excel use</summary>
        BICoreModels.ServiceModels.GetGlobalPermissionsResponse GetGlobalPermissions();
        
        /// <summary>Retrieves the global permissions for a user for excel use</summary>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetGlobalPermissionsResponse> GetGlobalPermissionsAsync(System.Threading.CancellationToken cancellationToken = default);

        /// <param name="processId">The id of the process</param>
        BICoreModels.ServiceModels.GetEditDisplayLevelResponse GetEditDisplayLevel(string processId);

        /// <param name="processId">The id of the process</param>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetEditDisplayLevelResponse> GetEditDisplayLevelAsync(string processId, System.Threading.CancellationToken cancellationToken = default);
        /// <summary>Retrieves the security officer status</summary>
        BICoreModels.ServiceModels.IsSecurityOfficerResponse IsSecurityOfficer();
        
        /// <summary>Retrieves the security officer status</summary>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.IsSecurityOfficerResponse> IsSecurityOfficerAsync(System.Threading.CancellationToken cancellationToken = default);

        /// <summary>Tell front if the user must change the password</summary>
        /// <param name="request">The contents of the user info</param>
        /// <returns>The status if the user needs to change a password</returns>
        BICoreModels.ServiceModels.CheckPasswordResponse CheckPassword(BICoreModels.ServiceModels.CheckPasswordRequest request);
        
        /// <summary>Tell front if the user must change the password</summary>
        /// <param name="request">The contents of the user info</param>
        /// <returns>The status if the user needs to change a password</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.CheckPasswordResponse> CheckPasswordAsync(BICoreModels.ServiceModels.CheckPasswordRequest request, System.Threading.CancellationToken cancellationToken = default);
        
        /// <summary>Change the password if the user has to</summary>
        /// <param name="request">The contents of the user info</param>
        /// <returns>Success or failure to change the user password</returns>
        BICoreModels.ServiceModels.ChangePasswordResponse ChangePassword(BICoreModels.ServiceModels.ChangePasswordRequest request);
        
        /// <summary>Change the password if the user has to</summary>
        /// <param name="request">The contents of the user info</param>
        /// <returns>Success or failure to change the user password</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.ChangePasswordResponse> ChangePasswordAsync(BICoreModels.ServiceModels.ChangePasswordRequest request, System.Threading.CancellationToken cancellationToken = default);
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("NSwag", "13.20.0.0 (NJsonSchema v10.9.0.0 (Newtonsoft.Json v11.0.0.0))")]
    public interface IDrataliaExcelDataAccessClient
    {
        /// <summary>Create and Initializes Query for Excel</summary>
        /// <param name="request">useAttributeCaptions: Caption true/ Value false</param>
        /// <returns>Returns an Empty Response</returns>
        BICoreModels.ServiceModels.ExcelQueryInitializeResponse ExcelQueryInitialize(BICoreModels.ServiceModels.ExcelQueryInitializeRequest request);
        
        /// <summary>Create and Initializes Query for Excel</summary>
        /// <param name="request">useAttributeCaptions: Caption true/ Value false</param>
        /// <returns>Returns an Empty Response</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.ExcelQueryInitializeResponse> ExcelQueryInitializeAsync(BICoreModels.ServiceModels.ExcelQueryInitializeRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>Gets the next batch of data for that Query</summary>
        /// <param name="request">The batch size and Query Guid</param>
        /// <returns>Returns a the data and a bool if more data exist</returns>
        BICoreModels.ServiceModels.ExcelQueryNextBatchResponse ExcelQueryNextBatch(BICoreModels.ServiceModels.ExcelQueryNextBatchRequest request);
        
        /// <summary>Gets the next batch of data for that Query</summary>
        /// <param name="request">The batch size and Query Guid</param>
        /// <returns>Returns a the data and a bool if more data exist</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.ExcelQueryNextBatchResponse> ExcelQueryNextBatchAsync(BICoreModels.ServiceModels.ExcelQueryNextBatchRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>If the Query is closed it cancels the batch</summary>
        /// <param name="request">The Query Guid</param>
        /// <returns>Returns an Empty Response</returns>
        BICoreModels.ServiceModels.ExcelQueryCancelBatchResponse ExcelQueryCancelBatch(BICoreModels.ServiceModels.ExcelQueryCancelBatchRequest request);
        
        /// <summary>If the Query is closed it cancels the batch</summary>
        /// <param name="request">The Query Guid</param>
        /// <returns>Returns an Empty Response</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.ExcelQueryCancelBatchResponse> ExcelQueryCancelBatchAsync(BICoreModels.ServiceModels.ExcelQueryCancelBatchRequest request, System.Threading.CancellationToken cancellationToken = default);
        /// <summary>In some cases we have to force multiple SqlLoads</summary>
        /// <returns>Returns the iFilterable List</returns>
        BICoreModels.ServiceModels.SQLLoadGetSingleObjectResponse SQLLoadGetSingleObject(BICoreModels.ServiceModels.SQLLoadGetSingleObjectRequest request);
        
        /// <summary>In some cases we have to force multiple SqlLoads</summary>
        /// <returns>Returns the iFilterable List</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.SQLLoadGetSingleObjectResponse> SQLLoadGetSingleObjectAsync(BICoreModels.ServiceModels.SQLLoadGetSingleObjectRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>Used by Excel to get a single cube</summary>
        /// <returns>Returns the iFilterable List</returns>
        BICoreModels.ServiceModels.SQLLoadGetSingleObjectCubeResponse SQLLoadGetSingleObjectCube(BICoreModels.ServiceModels.SQLLoadGetSingleObjectCubeRequest request);
        
        /// <summary>Used by Excel to get a single cube</summary>
        /// <returns>Returns the iFilterable List</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.SQLLoadGetSingleObjectCubeResponse> SQLLoadGetSingleObjectCubeAsync(BICoreModels.ServiceModels.SQLLoadGetSingleObjectCubeRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>
        /// Used by Excel to get a Single dimension. This is used for dimensions that use macro code
        /// </summary>
        /// <returns>Returns the iFilterable List</returns>
        BICoreModels.ServiceModels.SQLLoadGetSingleObjectDimensionResponse SQLLoadGetSingleObjectDimension(BICoreModels.ServiceModels.SQLLoadGetSingleObjectDimensionRequest request);
        
        /// <summary>
        /// Used by Excel to get a Single dimension. This is used for dimensions that use macro code
        /// </summary>
        /// <returns>Returns the iFilterable List</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.SQLLoadGetSingleObjectDimensionResponse> SQLLoadGetSingleObjectDimensionAsync(BICoreModels.ServiceModels.SQLLoadGetSingleObjectDimensionRequest request, System.Threading.CancellationToken cancellationToken = default);
        /// <summary>Used by excel to refresh all the dimensions at once</summary>
        /// <returns>Multiple dimensions and their values</returns>
        BICoreModels.ServiceModels.SQLLoadGetAllObjectsDimensionResponse SQLLoadGetAllObjectsDimension(BICoreModels.ServiceModels.SQLLoadGetAllObjectsDimensionRequest request);
        
        /// <summary>Used by excel to refresh all the dimensions at once</summary>
        /// <returns>Multiple dimensions and their values</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.SQLLoadGetAllObjectsDimensionResponse> SQLLoadGetAllObjectsDimensionAsync(BICoreModels.ServiceModels.SQLLoadGetAllObjectsDimensionRequest request, System.Threading.CancellationToken cancellationToken = default);
        /// <summary>Used by excel to retreive a a cube slice</summary>
        BICoreModels.ServiceModels.SQLLoadGetObjectSliceResponse SQLLoadGetObjectSlice(BICoreModels.ServiceModels.SQLLoadGetObjectSliceRequest request);
        
        /// <summary>Used by excel to retreive a a cube slice</summary>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.SQLLoadGetObjectSliceResponse> SQLLoadGetObjectSliceAsync(BICoreModels.ServiceModels.SQLLoadGetObjectSliceRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>Used to test connection and query executions</summary>
        /// <param name="request">SQL string for execution</param>
        /// <returns>Returns response with OK if successful or error if any error is produced</returns>
        BICoreModels.ServiceModels.ValidateDataSourceResponse ValidateDataSource(BICoreModels.ServiceModels.ValidateDataSourceRequest request);
        
        /// <summary>Used to test connection and query executions</summary>
        /// <param name="request">SQL string for execution</param>
        /// <returns>Returns response with OK if successful or error if any error is produced</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.ValidateDataSourceResponse> ValidateDataSourceAsync(BICoreModels.ServiceModels.ValidateDataSourceRequest request, System.Threading.CancellationToken cancellationToken = default);

        /// <summary>Sets the credentials to connect to the external database</summary>
        /// <param name="request">Encrypted credential string</param>
        /// <returns>Returns response with OK if successful or error if any error is produced</returns>
        BICoreModels.ServiceModels.SetServerCredentialsResponse SetServerCredentials(BICoreModels.ServiceModels.SetServerCredentialsRequest request);
        
        /// <summary>Sets the credentials to connect to the external database</summary>
        /// <param name="request">Encrypted credential string</param>
        /// <returns>Returns response with OK if successful or error if any error is produced</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.SetServerCredentialsResponse> SetServerCredentialsAsync(BICoreModels.ServiceModels.SetServerCredentialsRequest request, System.Threading.CancellationToken cancellationToken = default);
    }

    /// <summary>Environments and data sources the user is authorized for</summary>
    public interface IDrataliaExcelEnvironmentClient
    {
        /// <returns>The environments of the central point that the user may use, with their data sources</returns>
        BICoreModels.ServiceModels.LoadUserAuthorizedEnvironmentsResponse LoadUserAuthorizedEnvironments();

        /// <returns>The environments of the central point that the user may use, with their data sources</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.LoadUserAuthorizedEnvironmentsResponse> LoadUserAuthorizedEnvironmentsAsync(System.Threading.CancellationToken cancellationToken = default);

        /// <param name="dataSourceId">Id of the data source</param>
        /// <returns>The user's environments that hold this data source</returns>
        BICoreModels.ServiceModels.GetEnvironmentsByDataSourceIDResponse GetEnvironmentsByDataSourceID(string dataSourceId);

        /// <param name="dataSourceId">Id of the data source</param>
        /// <returns>The user's environments that hold this data source</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetEnvironmentsByDataSourceIDResponse> GetEnvironmentsByDataSourceIDAsync(string dataSourceId, System.Threading.CancellationToken cancellationToken = default);
    }

    /// <summary>Reporting trees and their nodes</summary>
    public interface IDrataliaExcelReportingTreeClient
    {
        /// <returns>The reporting trees the user may use</returns>
        BICoreModels.ServiceModels.GetAllReportingTreesResponse GetAllReportingTrees();

        /// <returns>The reporting trees the user may use</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetAllReportingTreesResponse> GetAllReportingTreesAsync(System.Threading.CancellationToken cancellationToken = default);

        /// <param name="reportingTreeId">Id of the reporting tree</param>
        /// <returns>The nodes of the tree with their filter values</returns>
        BICoreModels.ServiceModels.GetReportingTreeNodesResponse GetReportingTreeNodes(string reportingTreeId);

        /// <param name="reportingTreeId">Id of the reporting tree</param>
        /// <returns>The nodes of the tree with their filter values</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.GetReportingTreeNodesResponse> GetReportingTreeNodesAsync(string reportingTreeId, System.Threading.CancellationToken cancellationToken = default);
    }

    /// <summary>Views built on a process</summary>
    public interface IDrataliaExcelViewClient
    {
        /// <param name="processId">Id of the process</param>
        /// <returns>The views of the process that are published for the user</returns>
        BICoreModels.ServiceModels.LoadDrataliaViewsByProcessResponse LoadDrataliaViewsByProcess(string processId);

        /// <param name="processId">Id of the process</param>
        /// <returns>The views of the process that are published for the user</returns>
        System.Threading.Tasks.Task<BICoreModels.ServiceModels.LoadDrataliaViewsByProcessResponse> LoadDrataliaViewsByProcessAsync(string processId, System.Threading.CancellationToken cancellationToken = default);
    }

    public interface IDrataliaExcelAppLinkClient
    {
        /// <returns>The app links of the central point</returns>
        BICoreModels.ServiceModels.LoadAppLinksResponse LoadAppLinks();
    }

}

#pragma warning restore 1591
