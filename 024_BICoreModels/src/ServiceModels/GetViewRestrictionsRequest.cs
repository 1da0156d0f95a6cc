/*
 * Names the view whose restrictions are wanted, by login token, environment, job, action view and
 * process ids. The constructor takes processId last, after actionViewId, and assigns each argument
 * without checks.
 */
namespace BICoreModels.ServiceModels
{
    public class GetViewRestrictionsRequest
    {
        public GetViewRestrictionsRequest()
        {

        }

        public GetViewRestrictionsRequest(string loginToken, string envId, string jobId, string actionViewId, string processId)
        {
            LoginToken = loginToken;
            EnvId = envId;
            JobId = jobId;
            ActionViewId = actionViewId;
            ProcessId = processId;
        }

        public string LoginToken { get; set; }

        public string EnvId { get; set; }

        public string JobId { get; set; }

        public string ActionViewId { get; set; }

        public string ProcessId { get; set; }
    }
}
