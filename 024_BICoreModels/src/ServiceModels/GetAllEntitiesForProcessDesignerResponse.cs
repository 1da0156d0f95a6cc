using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.Views;
using System.Linq;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The response of the request for returning all entities to Process Designer environment
    /// </summary>
    public class GetAllEntitiesForProcessDesignerResponse
    {
        /// <summary>
        /// Default constructor for GetAllEntitiesForProcessDesignerResponse class
        /// </summary>
        public GetAllEntitiesForProcessDesignerResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="getAllEntitiesForProcessDesignerResult">Result of the execution of the method, initializes the "GetAllEntitiesForProcessDesignerResult" property</param>
        /// <param name="process">Returned process, initializes the "Process" property</param>
        /// <param name="tables">All update tables used from the process, initializes the "Tables" property</param>
        /// <param name="parameters">All parameter used from the process, initializes the "Parameters" property</param>
        /// <param name="prompts">All available prompts, initializes the "Prompts" property</param>
        /// <param name="variables">All available variables, initializes the "Variables" property</param>
        /// <param name="olapCubes">All available OLAP cubes, initializes the "OlapCubes" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public GetAllEntitiesForProcessDesignerResponse(bool getAllEntitiesForProcessDesignerResult, BIProcess process, SQLInfoTable[] tables, ParameterEntity[] parameters, PromptEntity[] prompts, ProcessVariableEntity[] variables, OlapCubeWithVersionView[] olapCubes, IDrataliaTraceEvent eventEntity)
        {
            // Every array is stored by reference, and each may be null or empty independently of
            // the result flag.
            GetAllEntitiesForProcessDesignerResult = getAllEntitiesForProcessDesignerResult;
            Process = process;
            Tables = tables;
            Parameters = parameters;
            Prompts = prompts;
            Variables = variables;
            OlapCubes = olapCubes;
            // The trace event is stored along with the entities, whatever the outcome.
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the execution of the method
        /// </summary>
        public bool GetAllEntitiesForProcessDesignerResult { get; set; }

        /// <summary>
        /// Gets or sets the returned process
        /// </summary>
        public BIProcess Process { get; set; }

        /// <summary>
        /// Gets or sets all update tables used from the process
        /// </summary>
        public SQLInfoTable[] Tables { get; set; }

        /// <summary>
        /// Gets or sets all parameter used from the process
        /// </summary>
        public ParameterEntity[] Parameters { get; set; }

        /// <summary>
        /// Gets or sets all available prompts
        /// </summary>
        public PromptEntity[] Prompts { get; set; }

        /// <summary>
        /// Gets or sets all available variables
        /// </summary>
        public ProcessVariableEntity[] Variables { get; set; }

        /// <summary>
        /// Gets or sets all available OLAP cubes
        /// </summary>
        public OlapCubeWithVersionView[] OlapCubes { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
