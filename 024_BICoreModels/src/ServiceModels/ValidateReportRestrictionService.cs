/*
 * Request and response for checking an ActionViewRestriction against a report in an environment;
 * it mirrors the dashboard pair, but its response has no PID.
 */
using BICoreModels.Interfaces;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class ValidateReportRestrictionRequest
    {
        /// <summary>
        /// Leaves every property null or false so an object initializer can fill them.
        /// </summary>
        public ValidateReportRestrictionRequest()
        {

        }

        /// <summary>
        /// Arguments fill LoginToken, EnvId, ReportId and Restriction in that order; the three
        /// strings can be swapped without a compile error.
        /// </summary>
        public ValidateReportRestrictionRequest(string loginToken, string envId, string reportId, ActionViewRestriction restriction)
        {
            LoginToken = loginToken;
            EnvId = envId;
            ReportId = reportId;
            Restriction = restriction;
        }

        //
        // Common
        //
        public string LoginToken { get; set; }

        //
        // Service Specific
        //
        public string EnvId { get; set; }
        public string ReportId { get; set; }
        public ActionViewRestriction Restriction { get; set; }
    }

    public class ValidateReportRestrictionResponse
    {
        public ValidateReportRestrictionResponse()
        {

        }

        /// <summary>
        /// Maps in order to ValidateReportRestrictionResult, IsValid and Expression; Expression is
        /// a plain string that may be null.
        /// </summary>
        public ValidateReportRestrictionResponse(bool validateReportRestrictionResult, bool isValid, string expression, IDrataliaTraceEvent eventEntity)
        {
            ValidateReportRestrictionResult = validateReportRestrictionResult;
            IsValid = isValid;
            Expression = expression;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
        public bool ValidateReportRestrictionResult { get; set; }
        public bool IsValid { get; set; }
        public string Expression { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
