using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The response of the execute stored procedures after a successful dataload
    /// </summary>
    public class ExecuteStoredProcedureResponse
    {
        /// <summary>
        /// Default constructor for ExecuteStoredProcedureResponse class 
        /// </summary>
        public ExecuteStoredProcedureResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="executeStoredProcedureResult">Parameter containing the result of ExecuteStoredProcedure operation, initializes the "ExecuteStoredProcedureResult" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public ExecuteStoredProcedureResponse(bool executeStoredProcedureResult, IDrataliaTraceEvent eventEntity)
        {
            // The result flag and the trace event are stored independently. Nothing links a false
            // result to a non-null event.
            ExecuteStoredProcedureResult = executeStoredProcedureResult;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the ExecuteStoredProcedure operation
        /// </summary>
        public bool ExecuteStoredProcedureResult { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
