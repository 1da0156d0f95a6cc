/*
 * Sends a login token, a process id, an environment id and a query string. Here process id comes
 * before environment id, the reverse of the by-resource-type requests, so positional calls must
 * follow this signature.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessSqlStringResolvedRequest
    {
        public GetProcessSqlStringResolvedRequest()
        {
        }

        public GetProcessSqlStringResolvedRequest(string loginToken, string processId, string environmentId, string query)
        {
            LoginToken = loginToken;
            ProcessId = processId;
            EnvironmentId = environmentId;
            Query = query;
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

        public System.String EnvironmentId
        {
            get;
            set;
        }

        public System.String Query
        {
            get;
            set;
        }
    }
}
