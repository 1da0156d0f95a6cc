using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The response of the execution of the stored procedures of processes with their default values
    /// </summary>
    public class ExecuteStoredProceduresWithDefaultValuesResponse
    {
        /// <summary>
        /// Default constructor for ExecuteStoredProceduresWithDefaultValuesResponse class
        /// </summary>
        public ExecuteStoredProceduresWithDefaultValuesResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="executeStoredProceduresWithDefaultValuesResult">Parameter containing the result of the operation, initializes the "ExecuteStoredProceduresWithDefaultValuesResult" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public ExecuteStoredProceduresWithDefaultValuesResponse(bool executeStoredProceduresWithDefaultValuesResult, IDrataliaTraceEvent eventEntity)
        {
            // The result and the trace are set together, but either can be changed later through
            // the public setters.
            ExecuteStoredProceduresWithDefaultValuesResult = executeStoredProceduresWithDefaultValuesResult;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the operation
        /// </summary>
        public bool ExecuteStoredProceduresWithDefaultValuesResult { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
