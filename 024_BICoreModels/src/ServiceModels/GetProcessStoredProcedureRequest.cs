/*
 * Requests by login token, environment id and process id, in that order. The constructor stores
 * them without checks, and the empty constructor leaves all three null.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessStoredProcedureRequest
    {
        public GetProcessStoredProcedureRequest()
        {
        }

        public GetProcessStoredProcedureRequest(string loginToken, string envId, string processId)
        {
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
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
    }
}
