using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response for the execution of pre login features <see cref="ExecutePreLoginFeaturesRequest"/>.
    /// </summary>
    public class ExecutePreLoginFeaturesResponse
    {
        /// <summary>
        /// The parameterless constructor leaves the result false and the trace event null.
        /// </summary>
        public ExecutePreLoginFeaturesResponse() { }
        /// <summary>
        /// Overloaded constructor for <see cref="ExecutePreLoginFeaturesResponse"/>.
        /// </summary>
        /// <param name="executePreLoginFeaturesResult">Indicates if the request was successful.</param>
        /// <param name="eventEntity">Trace object.</param>
        public ExecutePreLoginFeaturesResponse(bool executePreLoginFeaturesResult, IDrataliaTraceEvent eventEntity)
        {
            // The flag and the trace event are independent. A failed run can still carry a trace
            // event, and a successful one may carry none.
            ExecutePreLoginFeaturesResult = executePreLoginFeaturesResult;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Indicates if the request was successful.
        /// </summary>
        public bool ExecutePreLoginFeaturesResult { get; set; }

        /// <summary>
        /// Trace object.
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
