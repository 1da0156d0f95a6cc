/*
 * Requests stored procedures for several processes in one call, carrying a login token, an
 * environment id and a string array of process ids. The array is held by reference and is not
 * validated.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessesStoredProceduresRequest
    {
        public GetProcessesStoredProceduresRequest()
        {
        }

        public GetProcessesStoredProceduresRequest(string loginToken, string envId, string[] processIds)
        {
            LoginToken = loginToken;
            EnvId = envId;
            ProcessIds = processIds;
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

        public System.String[] ProcessIds
        {
            get;
            set;
        }
    }
}
