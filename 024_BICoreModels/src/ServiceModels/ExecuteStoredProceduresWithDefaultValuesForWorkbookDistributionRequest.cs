using BICoreModels.BusinessEntities;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request for executing stored procedures with their default values for a workbook distribution
    /// </summary>
    public class ExecuteStoredProceduresWithDefaultValuesForWorkbookDistributionRequest
    {
        /// <summary>
        /// Default constructor for ExecuteStoredProceduresWithDefaultValuesForWorkbookDistributionRequest class
        /// </summary>
        public ExecuteStoredProceduresWithDefaultValuesForWorkbookDistributionRequest() { }

        /// <summary>
        /// Gets or sets the unique identifier for the client
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the default environment ID
        /// </summary>
        public string DefaultEnvId { get; set; }

        /// <summary>
        /// Gets or sets the information of the stored procedures to execute
        /// </summary>
        public List<ProcessStoredProcedureExecutionInformation> StoredProcedures { get; set; }
    }
}
