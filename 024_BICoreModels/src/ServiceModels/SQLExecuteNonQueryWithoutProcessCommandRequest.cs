/*
 * Describes a non-query SQL statement to run against a data source in an environment, with
 * parameter values and an optional command timeout.
 */
namespace BICoreModels.ServiceModels
{
    public class SQLExecuteNonQueryWithoutProcessCommandRequest
    {
        #region Constructors (1)

        /// <summary>
        /// Because of params, omitting the extra arguments gives an empty array, while a single
        /// object[] argument becomes the array itself.
        /// </summary>
        public SQLExecuteNonQueryWithoutProcessCommandRequest(string loginToken, string envID, string dataSourceID, string statement, params object[] parameterValues)
        {
            LoginToken = loginToken;
            EnvID = envID;
            DataSourceID = dataSourceID;
            Statement = statement;
            ParameterValues = parameterValues;
        }

        #endregion Constructors

        #region Properties (6)

        public string DataSourceID { get; set; }

        public string EnvID { get; set; }

        public string LoginToken { get; set; }

        /// <summary>
        /// The constructor does not set this, so it stays null unless assigned.
        /// </summary>
        public int? CommandTimeout { get; set; }

        public object[] ParameterValues { get; set; }

        public string Statement { get; set; }

        #endregion Properties
    }
}
