using System;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request for generating the SQL query which lies beneath a process view, used in the result preview of the optimization engine
    /// </summary>
    public class GenerateProcessViewStatementRequest
    {
        /// <summary>
        /// Default constructor for GenerateProcessViewStatementRequest class
        /// </summary>
        public GenerateProcessViewStatementRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes the necessary fields for the request
        /// </summary>
        /// <param name="loginToken">The unique identifier for the client, initializes the "LoginToken" property</param>
        /// <param name="envId">Environment Id, initializes the "EnvId" property</param>
        /// <param name="process">The process for which the view SQL query should be generated, initializes the "Process" property</param>
        /// <param name="processView">The view which active fields and filters should be included in the SQL generation</param>
        /// <param name="sqlGenType">The option specifier for the SQL Generation</param>
        public GenerateProcessViewStatementRequest(string loginToken, string envId, BusinessEntities.BIProcess process, BusinessEntities.ViewEntity processView, SqlGenerationType sqlGenType)
        {
            // All five values are stored unchecked. SqlGenType is a value type, so it is copied,
            // while the process and view are shared references.
            LoginToken = loginToken;
            EnvId = envId;
            Process = process;
            ProcessView = processView;
            // The default constructor leaves SqlGenType at the enum's default value.
            SqlGenType = sqlGenType;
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
        /// Gets or sets the process for which the view SQL query should be generated
        /// </summary>
        public BusinessEntities.BIProcess Process { get; set; }

        /// <summary>
        /// Gets or sets the view which active fields and filters should be included in the SQL generation
        /// </summary>
        public BusinessEntities.ViewEntity ProcessView { get; set; }

        /// <summary>
        /// Gets or sets the option specifier for the SQL Generation
        /// </summary>
        public SqlGenerationType SqlGenType { get; set; }
    }
}
