using System;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request for returning all entities to Process Parameters environment
    /// </summary>
    public class GetAllEntitiesForProcessParametersPageRequest
    {
        /// <summary>
        /// Default constructor for GetAllEntitiesForProcessParametersPageRequest class 
        /// </summary>
        public GetAllEntitiesForProcessParametersPageRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="loginToken">Login Token of the session, initializes the "LoginToken" property</param>
        /// <param name="envId">Environment Id, initializes the "EnvId" property</param>
        /// <param name="processId">The id of the requested process, initializes the "ProcessId" property</param>
        public GetAllEntitiesForProcessParametersPageRequest(string loginToken, string envId, string processId)
        {
            // The identifiers are stored as given, with no validation.
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
        }

        /// <summary>
        /// Gets or sets the sessions Login token
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the environment Id
        /// </summary>
        public string EnvId { get; set; }

        /// <summary>
        /// Gets or sets the id of the requested process
        /// </summary>
        public string ProcessId { get; set; }
    }
}
