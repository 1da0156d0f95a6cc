/*
 * Carries a login token and a data-source identifier for listing the environments tied to that
 * data source.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetEnvironmentsByDataSourceIDRequest
    /// </summary>
    public class GetEnvironmentsByDataSourceIDRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetEnvironmentsByDataSourceIDRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="dataSoureID"></param>
        public GetEnvironmentsByDataSourceIDRequest(string loginToken, string dataSoureID)
        {
            // The second argument, named dataSoureID, is what lands in DataSourceId; callers using
            // named arguments must use that parameter name.
            LoginToken = loginToken;
            DataSourceId = dataSoureID;
        }

        public string LoginToken { get; set; }

        public string DataSourceId { get; set; }
    }
}
