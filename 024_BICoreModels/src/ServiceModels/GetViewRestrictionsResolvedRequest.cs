/*
 * Same five identifiers and constructor order as GetViewRestrictionsRequest: login token,
 * environment, job, action view and process ids. It is kept as its own type so the
 * resolved-restrictions call has a distinct request.
 */
namespace BICoreModels.ServiceModels
{
    public class GetViewRestrictionsResolvedRequest
    {
        public GetViewRestrictionsResolvedRequest()
        {

        }

        public GetViewRestrictionsResolvedRequest(string loginToken, string envId, string jobId, string actionViewId, string processId)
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
