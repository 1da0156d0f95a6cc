namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request of the execute stored procedures after a successful dataload
    /// </summary>
    public class ExecuteStoredProcedureRequest
    {
        /// <summary>
        /// Default constructor for ExecuteStoredProcedureRequest class 
        /// </summary>
        public ExecuteStoredProcedureRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="loginToken">The unique identifier for the client,should be sent at the success of the BijLoginAppService.LoginWithSimpleCredential method, initializes the "LoginToken" property</param>
        /// <param name="envId">This variable contains the used environment ID, initializes the "EnvId" property</param>
        /// <param name="processId">The unique identifier of the process whose dataload have been executed, initializes the "ProcessId" property</param>
        /// <param name="storedProcedure">The definition of the stored procedure to execute after a successful dataload, initializes the "StoredProcedure" property</param>
        public ExecuteStoredProcedureRequest(string loginToken, string envId, string processId, BusinessEntities.ProcessStoredProcedureEntity storedProcedure)
        {
            // Only assignments happen here. Every value, including a null stored procedure, is
            // accepted without checks.
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
            // The entity instance is shared with the caller, so later edits to it show through
            // StoredProcedure.
            StoredProcedure = storedProcedure;
        }

        /// <summary>
        /// Gets or sets the unique identifier for the client,should be sent at the success of the BijLoginAppService.LoginWithSimpleCredential method
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the environment ID
        /// </summary>
        public string EnvId { get; set; }

        /// <summary>
        /// Gets or sets the unique identifier of the process whose dataload have been executed
        /// </summary>
        public string ProcessId { get; set; }

        /// <summary>
        /// Gets or sets the definition of the stored procedure to execute after a successful dataload
        /// </summary>
        public BusinessEntities.ProcessStoredProcedureEntity StoredProcedure { get; set; }
    }
}
