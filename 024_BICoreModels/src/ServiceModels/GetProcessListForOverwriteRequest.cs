/*
 * Names a process together with a login token. Both are strings, so a call that swaps the
 * constructor's two arguments still compiles.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessListForOverwriteRequest
    {
        public GetProcessListForOverwriteRequest()
        {
        }

        public GetProcessListForOverwriteRequest(string loginToken, string processId)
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
