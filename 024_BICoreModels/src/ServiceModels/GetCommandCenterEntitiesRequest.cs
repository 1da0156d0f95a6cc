/*
 * Carries the inputs for fetching command-center entities: a login token with environment and
 * data-source identifiers, and unlike the by-parent request it has no parent identifier.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetCommandCenterEntitiesRequest
    /// </summary>
    public class GetCommandCenterEntitiesRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetCommandCenterEntitiesRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="envId"></param>
        /// <param name="dataSourceId"></param>
        public GetCommandCenterEntitiesRequest(string loginToken, string envId, string dataSourceId)
        {
            // Assigns each argument straight to its property; the parameterless constructor
            // instead leaves all three null until they are set.
            LoginToken = loginToken;
            EnvId = envId;
            DataSourceId = dataSourceId;
        }

        public string LoginToken { get; set; }

        public string EnvId { get; set; }

        public string DataSourceId { get; set; }
    }
}
