/*
 * Request and response for checking an ActionViewRestriction against a dashboard in an
 * environment; the response returns two flags, an expression string, a PID string and a trace
 * event.
 */
using BICoreModels.Interfaces;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class ValidateDashBoardRestrictionRequest
    {
        /// <summary>
        /// Leaves every property null or false so callers can fill them with an object initializer.
        /// </summary>
        public ValidateDashBoardRestrictionRequest()
        {

        }

        /// <summary>
        /// Copies each argument unchanged; no argument is checked for null.
        /// </summary>
        public ValidateDashBoardRestrictionRequest(string loginToken, string envId, string dashboardId, ActionViewRestriction restriction)
        {
            LoginToken = loginToken;
            EnvId = envId;
            DashboardId = dashboardId;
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
        public string DashboardId { get; set; }
        public ActionViewRestriction Restriction { get; set; }
    }

    public class ValidateDashBoardRestrictionResponse
    {
        public ValidateDashBoardRestrictionResponse()
        {

        }

        /// <summary>
        /// Arguments map in order to ValidateDashBoardRestrictionResult, IsValid, Expression and
        /// PID; the two bools and the two strings can each be swapped without a compile error.
        /// </summary>
        public ValidateDashBoardRestrictionResponse(bool validateDashBoardRestrictionResult, bool isValid, string expression, string pid, IDrataliaTraceEvent eventEntity)
        {
            ValidateDashBoardRestrictionResult = validateDashBoardRestrictionResult;
            IsValid = isValid;
            Expression = expression;
            PID = pid;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
        public bool ValidateDashBoardRestrictionResult { get; set; }
        public bool IsValid { get; set; }
        public string Expression { get; set; }

        public string PID { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
