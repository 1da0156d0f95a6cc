/*
 * Gathers the inputs of one view lookup: a login token, an environment id, a process id, a view
 * id, a CentralPointResourceType, a job id and an action view id.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessViewInfosByResourceTypeRequest
    {
        public GetProcessViewInfosByResourceTypeRequest()
        {
        }

        /// <summary>
        /// Takes seven positional arguments, six of them strings, so a swapped pair compiles
        /// silently; callers must keep the exact order shown. ActionViewId is declared as string
        /// rather than System.String, which is the same type.
        /// </summary>
        public GetProcessViewInfosByResourceTypeRequest(string loginToken, string envID, string processId, string viewID, CentralPointResourceType resourceType, string jobID, string actionViewId)
        {
            LoginToken = loginToken;
            EnvID = envID;
            ProcessId = processId;
            ViewID = viewID;
            ResourceType = resourceType;
            JobID = jobID;
            ActionViewId = actionViewId;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String EnvID
        {
            get;
            set;
        }

        public System.String ProcessId
        {
            get;
            set;
        }

        public System.String ViewID
        {
            get;
            set;
        }

        public CentralPointResourceType ResourceType
        {
            get;
            set;
        }

        public System.String JobID
        {
            get;
            set;
        }

        public string ActionViewId
        {
            get;
            set;
        }
    }
}
