/*
 * Request for view information filtered by a resource type. It carries a login token plus
 * environment, process, view, job and action view ids. The full constructor copies its seven
 * arguments straight into the matching properties without checks, so null or empty ids pass
 * through unchanged.
 */
namespace BICoreModels.ServiceModels
{
    public class GetViewInfosByResourceTypeRequest
    {
        public GetViewInfosByResourceTypeRequest()
        {

        }

        public GetViewInfosByResourceTypeRequest(string loginToken, string envID, string processId, string viewID, CentralPointResourceType resourceType, string jobID, string actionViewId)
        {
            LoginToken = loginToken;
            EnvID = envID;
            ProcessId = processId;
            ViewID = viewID;
            ResourceType = resourceType;
            JobID = jobID;
            ActionViewId = actionViewId;
        }

        public string LoginToken { get; set; }

        public string EnvID { get; set; }

        public string ProcessId { get; set; }

        public string ViewID { get; set; }

        public CentralPointResourceType ResourceType { get; set; }

        public string JobID { get; set; }

        public string ActionViewId { get; set; }

    }
}
