/*
 * Request and response for checking an ActionViewRestriction for a process in an environment; the
 * response returns two flags, an Expression and a RawExpression string, and a trace event.
 */
using BICoreModels.Interfaces;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class ValidateViewRestrictionRequest
    {
        public ValidateViewRestrictionRequest()
        {

        }

        /// <summary>
        /// Copies token, environment id, process id and restriction unchanged; the three strings
        /// can be swapped without a compile error.
        /// </summary>
        public ValidateViewRestrictionRequest(string loginToken, string envId, string processId, ActionViewRestriction restriction)
        {
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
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
        public ActionViewRestriction Restriction { get; set; }
    }

    public class ValidateViewRestrictionResponse
    {
        public ValidateViewRestrictionResponse()
        {

        }

        /// <summary>
        /// The third argument fills Expression and the fourth RawExpression; both are strings, so
        /// callers must keep their order.
        /// </summary>
        public ValidateViewRestrictionResponse(bool validateViewRestrictionResult, bool isValid, string expression, string rawExpression, IDrataliaTraceEvent eventEntity)
        {
            ValidateViewRestrictionResult = validateViewRestrictionResult;
            IsValid = isValid;
            Expression = expression;
            RawExpression = rawExpression;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
        public bool ValidateViewRestrictionResult { get; set; }
        public bool IsValid { get; set; }
        public string Expression { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
        /// <summary>
        /// Set only through the constructor's rawExpression argument or directly; the parameterless
        /// constructor leaves it null.
        /// </summary>
        public string RawExpression { get; set; }
    }
}
