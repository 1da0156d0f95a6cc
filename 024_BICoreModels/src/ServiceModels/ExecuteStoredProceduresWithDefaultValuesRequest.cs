using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request for executing the stored procedures of processes with their default values
    /// </summary>
    public class ExecuteStoredProceduresWithDefaultValuesRequest
    {
        /// <summary>
        /// Default constructor for ExecuteStoredProceduresWithDefaultValuesRequest class
        /// </summary>
        public ExecuteStoredProceduresWithDefaultValuesRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="loginToken">The unique identifier for the client, initializes the "LoginToken" property</param>
        /// <param name="envId">The environment ID, initializes the "EnvId" property</param>
        /// <param name="processes">The processes whose stored procedures should be executed, initializes the "Processes" property</param>
        public ExecuteStoredProceduresWithDefaultValuesRequest(string loginToken, string envId, BIProcess[] processes)
        {
            // The token, environment and process array are stored as given. The array is shared
            // with the caller, not copied.
            LoginToken = loginToken;
            EnvId = envId;
            // A null or empty array is accepted without complaint. What that means for execution
            // is decided by the service that reads the request.
            Processes = processes;
        }

        /// <summary>
        /// Gets or sets the unique identifier for the client
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the environment ID
        /// </summary>
        public string EnvId { get; set; }

        /// <summary>
        /// Gets or sets the processes whose stored procedures should be executed
        /// </summary>
        public BIProcess[] Processes { get; set; }
    }
}
