/*
 * Sends a login token, an environment id and a string array of dashboard ids. The array is kept by
 * reference and is not checked for null, empty or duplicate ids.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessesInvolvedInDashboardRequest
    {
        public GetProcessesInvolvedInDashboardRequest()
        {
        }

        public GetProcessesInvolvedInDashboardRequest(string loginToken, string envId, string[] dashIds)
        {
            LoginToken = loginToken;
            EnvId = envId;
            DashIds = dashIds;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String EnvId
        {
            get;
            set;
        }

        public System.String[] DashIds
        {
            get;
            set;
        }
    }
}
