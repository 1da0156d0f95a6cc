using Dratalia.Globals;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Carries an update statement for a data source, environment and process. The data source id
    /// property is named Dsid here.
    /// </summary>
    public class SQLUpdateBlockRequest
    {
        #region Constructors (2)

        /// <summary>
        /// Leaves all properties null until they are set.
        /// </summary>
        public SQLUpdateBlockRequest()
        {
        }

        /// <summary>
        /// There are five string parameters in a fixed order: token, environment, dsid, process and
        /// statement.
        /// </summary>
        public SQLUpdateBlockRequest(string loginToken, string envID, string dsid, string processID, string statement)
        {
            LoginToken = loginToken;
            EnvID = envID;
            Dsid = dsid;
            ProcessID = processID;
            Statement = statement;
        }

        #endregion Constructors

        #region Properties (5)

        /// <summary>
        /// Gets or sets the dsid.
        /// </summary>
        /// <value>
        /// The dsid.
        /// </value>
        public string Dsid { get; set; }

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
