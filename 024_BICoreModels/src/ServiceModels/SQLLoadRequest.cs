namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Loads data with a statement for a given environment, data source and process.
    /// </summary>
    public class SQLLoadRequest
    {
        #region Constructors (2)

        /// <summary>
        /// Leaves every property null until it is set.
        /// </summary>
        public SQLLoadRequest()
        {
        }

        /// <summary>
        /// There are five string parameters, and swapped ids still compile. The order is token,
        /// environment, data source, process and statement.
        /// </summary>
        public SQLLoadRequest(string loginToken, string envID, string dataSourceID, string processID, string statement)
        {
            LoginToken = loginToken;
            EnvID = envID;
            DataSourceID = dataSourceID;
            ProcessID = processID;
            Statement = statement;
        }

        #endregion Constructors

        #region Properties (5)

        /// <summary>
        /// Gets or sets the data source ID.
        /// </summary>
        /// <value>
        /// The data source ID.
        /// </value>
        public string DataSourceID { get; set; }

        /// <summary>
        /// Gets or sets the env ID.
        /// </summary>
        /// <value>
        /// The env ID.
        /// </value>
        public string EnvID { get; set; }

        /// <summary>
        /// Gets or sets the login token.
        /// </summary>
        /// <value>
        /// The login token.
        /// </value>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the process ID.
        /// </summary>
        /// <value>
        /// The process ID.
        /// </value>
        public string ProcessID { get; set; }

        /// <summary>
        /// Gets or sets the statement.
        /// </summary>
        /// <value>
        /// The statement.
        /// </value>
        public string Statement { get; set; }

        #endregion Properties
    }
}
