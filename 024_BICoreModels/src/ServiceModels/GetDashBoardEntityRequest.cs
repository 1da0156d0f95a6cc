/*
 * Carries the inputs for a dashboard-entity fetch: login token, environment identifier and
 * data-source identifier, all strings.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetDashBoardEntityRequest
    /// </summary>
    public class GetDashBoardEntityRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetDashBoardEntityRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="envId"></param>
        /// <param name="dataSourceId"></param>
        public GetDashBoardEntityRequest(string loginToken, string envId, string dataSourceId)
        {
            // Copies the arguments into the matching properties without validation; a
            // default-constructed instance holds null in each until assigned.
            LoginToken = loginToken;
            EnvId = envId;
            DataSourceId = dataSourceId;
        }

        public string LoginToken { get; set; }

        public string EnvId { get; set; }

        public string DataSourceId { get; set; }
    }
}
