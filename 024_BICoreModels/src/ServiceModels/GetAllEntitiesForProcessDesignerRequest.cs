using System;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request for returning all entities to Process Designer environment
    /// </summary>
    public class GetAllEntitiesForProcessDesignerRequest
    {
        /// <summary>
        /// Default constructor for GetAllEntitiesForProcessDesignerRequest class 
        /// </summary>
        public GetAllEntitiesForProcessDesignerRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="loginToken">Login Token of the session, initializes the "LoginToken" property</param>
        /// <param name="envId">Environment Id, initializes the "EnvId" property</param>
        /// <param name="processId">The id of the requested process, initializes the "ProcessId" property</param>
        public GetAllEntitiesForProcessDesignerRequest(string loginToken, string envId, string processId)
        {
            // All three identifiers are stored unchecked, and nulls pass through.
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
