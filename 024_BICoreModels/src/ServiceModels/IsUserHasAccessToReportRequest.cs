/*
 * Asks whether the user behind a login token can open the report with the given id.
 */
namespace BICoreModels.ServiceModels
{
    public class IsUserHasAccessToReportRequest
    {
        public IsUserHasAccessToReportRequest() { }

        public IsUserHasAccessToReportRequest(string loginToken, string reportId)
        {
            LoginToken = loginToken;
            ReportId = reportId;
        }

        public string LoginToken { get; set; }

        public string ReportId { get; set; }
    }
}
