using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The response of the execution of stored procedures with their default values for a workbook distribution
    /// </summary>
    public class ExecuteStoredProceduresWithDefaultValuesForWorkbookDistributionResponse
    {
        /// <summary>
        /// Default constructor for ExecuteStoredProceduresWithDefaultValuesForWorkbookDistributionResponse class
        /// </summary>
        public ExecuteStoredProceduresWithDefaultValuesForWorkbookDistributionResponse() { }

        /// <summary>
        /// Gets or sets the result of the execution
        /// </summary>
        public bool ExecutionResult { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
