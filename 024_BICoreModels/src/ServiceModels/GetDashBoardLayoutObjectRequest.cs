/*
 * Carries the inputs for loading one dashboard's layout: a login token, an environment identifier
 * and the dashboard identifier, rather than a data-source identifier as in the dashboard-entity
 * request.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetDashBoardLayoutObjectRequest
    /// </summary>
    public class GetDashBoardLayoutObjectRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetDashBoardLayoutObjectRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="envId"></param>
        /// <param name="dashBoardId"></param>
        public GetDashBoardLayoutObjectRequest(string loginToken, string envId, string dashBoardId)
        {
            // Assigns all three arguments unchanged; none is checked for null or empty.
            LoginToken = loginToken;
            EnvId = envId;
            DashBoardId = dashBoardId;
        }

        public string LoginToken { get; set; }
        public string EnvId { get; set; }
        public string DashBoardId { get; set; }
    }
}
