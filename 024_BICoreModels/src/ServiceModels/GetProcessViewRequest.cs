/*
 * Asks for one view by login token, environment id, process id and view id. All four are strings
 * assigned positionally in that order, and the empty constructor leaves each one null.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessViewRequest
    {
        public GetProcessViewRequest()
        {
        }

        public GetProcessViewRequest(string loginToken, string envId, string processId, string viewId)
        {
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
            ViewId = viewId;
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

        public System.String ProcessId
        {
            get;
            set;
        }

        public System.String ViewId
        {
            get;
            set;
        }
    }
}
