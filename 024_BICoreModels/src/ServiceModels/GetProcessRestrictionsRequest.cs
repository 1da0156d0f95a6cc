/*
 * Names a process and a user along with the login token. All three are strings taken positionally,
 * so callers must keep the order login token, process id, user id.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessRestrictionsRequest
    {
        public GetProcessRestrictionsRequest()
        {
        }

        public GetProcessRestrictionsRequest(string loginToken, string processId, string userId)
        {
            LoginToken = loginToken;
            ProcessId = processId;
            UserId = userId;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String ProcessId
        {
            get;
            set;
        }

        public System.String UserId
        {
            get;
            set;
        }
    }
}
