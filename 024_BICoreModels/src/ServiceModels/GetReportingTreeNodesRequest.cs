/*
 * Names one reporting tree by id, alongside the login token. Both strings are stored as given, and
 * the empty constructor leaves them null.
 */
namespace BICoreModels.ServiceModels
{
    public class GetReportingTreeNodesRequest
    {
        public GetReportingTreeNodesRequest()
        {
        }

        public GetReportingTreeNodesRequest(string loginToken, string reportingTreeId)
        {
            LoginToken = loginToken;
            ReportingTreeId = reportingTreeId;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String ReportingTreeId
        {
            get;
            set;
        }
    }
}
