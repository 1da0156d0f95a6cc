/*
 * Sends a login token and a process id. The constructor only stores them, and the empty
 * constructor leaves both null until they are set.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessOrderByRequest
    {
        public GetProcessOrderByRequest()
        {
        }

        public GetProcessOrderByRequest(string loginToken, string processId)
        {
            LoginToken = loginToken;
            ProcessId = processId;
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
    }
}
