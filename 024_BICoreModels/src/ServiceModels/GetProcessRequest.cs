/*
 * Requests one process by login token, environment id and process id, plus an IsForDesign flag.
 * The three strings share a type, so constructor order is the only guard against mixing them up.
 * With the empty constructor, IsForDesign stays false.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessRequest
    {
        public GetProcessRequest()
        {
        }

        public GetProcessRequest(string loginToken, string envId, string processId, bool isForDesign)
        {
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
            IsForDesign = isForDesign;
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

        public System.Boolean IsForDesign
        {
            get;
            set;
        }
    }
}
