/*
 * General restriction check whose request covers a process and a view, with IsDashboard and
 * IsReport flags, and whose response has two flags and a trace event but no expression.
 */
using BICoreModels.Interfaces;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class ValidateRestrictionRequest
    {
        /// <summary>
        /// Leaves every property null or false.
        /// </summary>
        public ValidateRestrictionRequest()
        {

        }

        /// <summary>
        /// The four leading strings are token, environment, process and view ids; the two bools are
        /// independent, so nothing here prevents both or neither being true.
        /// </summary>
        public ValidateRestrictionRequest(string loginToken, string envId, string processId, string viewId, bool isDashboard, bool isReport, ActionViewRestriction restriction)
        {
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
            ViewId = viewId;
            IsDashboard = isDashboard;
            IsReport = isReport;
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
        public string ProcessId { get; set; }
        public string ViewId { get; set; }
        public bool IsDashboard { get; set; }
        public bool IsReport { get; set; }
        public ActionViewRestriction Restriction { get; set; }
    }

    public class ValidateRestrictionResponse
    {
        public ValidateRestrictionResponse()
        {

        }

        /// <summary>
        /// Fills ValidateRestrictionResult, then IsValid, then EventEntity; both flags are bools
        /// and must be passed in that order.
        /// </summary>
        public ValidateRestrictionResponse(bool validateRestrictionResult, bool isValid, IDrataliaTraceEvent eventEntity)
        {
            ValidateRestrictionResult = validateRestrictionResult;
            IsValid = isValid;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
        public bool ValidateRestrictionResult { get; set; }
        public bool IsValid { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
