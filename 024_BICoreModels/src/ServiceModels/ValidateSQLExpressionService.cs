/*
 * Request and response for validating a SQL expression string against a BIProcess in an
 * environment; the response carries only IsValid and a trace event.
 */
using BICoreModels.Interfaces;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class ValidateSQLExpressionRequest
    {
        public ValidateSQLExpressionRequest()
        {

        }

        /// <summary>
        /// Arguments are copied unchanged into LoginToken, EnvId, Process and Expression.
        /// </summary>
        public ValidateSQLExpressionRequest(string loginToken, string envId, BIProcess process, string expression)
        {
            LoginToken = loginToken;
            EnvId = envId;
            Process = process;
            Expression = expression;
        }

        //
        // Common
        //
        public string LoginToken { get; set; }

        //
        // Service Specific
        //
        public string EnvId { get; set; }
        public BIProcess Process { get; set; }
        public string Expression { get; set; }
    }

    public class ValidateSQLExpressionResponse
    {
        /// <summary>
        /// Leaves IsValid false and EventEntity null.
        /// </summary>
        public ValidateSQLExpressionResponse()
        {

        }

        /// <summary>
        /// Unlike the other validation responses, there is no separate result flag; IsValid is the
        /// only outcome.
        /// </summary>
        public ValidateSQLExpressionResponse(bool isValid, IDrataliaTraceEvent eventEntity)
        {
            IsValid = isValid;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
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
