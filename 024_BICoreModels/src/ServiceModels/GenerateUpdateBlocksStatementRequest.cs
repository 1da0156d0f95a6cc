using System;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request for generating a custom server tags query for the OLAP15 plugin to use when executing the ServerTag edited columns
    /// </summary>
    public class GenerateUpdateBlocksStatementRequest
    {
        /// <summary>
        /// Default constructor for GenerateUpdateBlocksStatementRequest class
        /// </summary>
        public GenerateUpdateBlocksStatementRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes the necessary fields for the request
        /// </summary>
        /// <param name="loginToken">The unique identifier for the client, initializes the "LoginToken" property</param>
        /// <param name="envId">Environment Id, initializes the "EnvId" property</param>
        /// <param name="process">The process for which the custom query should be generated, initializes the "Process" property</param>
        /// <param name="processView">The view which fields should be included in the SQL generation, initializes the "ProcessView" property</param>
        public GenerateUpdateBlocksStatementRequest(string loginToken, string envId, BusinessEntities.BIProcess process, BusinessEntities.ViewEntity processView)
        {
            // The process and view are stored by reference, so edits by the caller remain visible
            // through these properties.
            LoginToken = loginToken;
            EnvId = envId;
            Process = process;
            // A null view is accepted without any check.
            ProcessView = processView;
        }

        /// <summary>
        /// Gets or sets the unique identifier for the client
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the environment Id
        /// </summary>
        public string EnvId { get; set; }

        /// <summary>
        /// Gets or sets the process for which the custom query should be generated
        /// </summary>
        public BusinessEntities.BIProcess Process { get; set; }

        /// <summary>
        /// Gets or sets the view which fields should be included in the SQL generation
        /// </summary>
        public BusinessEntities.ViewEntity ProcessView { get; set; }
    }
}
