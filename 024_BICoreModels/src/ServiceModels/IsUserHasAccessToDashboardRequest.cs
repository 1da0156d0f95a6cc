/*
 * Asks whether the user behind a login token can open the dashboard with the given id.
 */
namespace BICoreModels.ServiceModels
{
    public class IsUserHasAccessToDashboardRequest
    {
        public IsUserHasAccessToDashboardRequest() { }

        public IsUserHasAccessToDashboardRequest(string loginToken, string dashboardId)
        {
            LoginToken = loginToken;
            DashboardId = dashboardId;
        }

        public string LoginToken { get; set; }

        public string DashboardId { get; set; }
    }
}
