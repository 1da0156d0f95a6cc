using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The response of the request for returning all entities to Process Parameters environment
    /// </summary>
    public class GetAllEntitiesForProcessParametersPageResponse
    {
        /// <summary>
        /// Default constructor for GetAllEntitiesForProcessParametersPageResponse class
        /// </summary>
        public GetAllEntitiesForProcessParametersPageResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="getAllEntitiesForProcessParametersPageResult">Result of the execution of the method, initializes the "GetAllEntitiesForProcessParametersPageResult" property</param>
        /// <param name="parametersPage">Returned process prompts page, initializes the "ParametersPage" property</param>
        /// <param name="variables">All available variables, initializes the "Variables" property</param>
        /// <param name="globalParams">All available global parameters, initializes the "GlobalParams" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public GetAllEntitiesForProcessParametersPageResponse(bool getAllEntitiesForProcessParametersPageResult, ProcessParametersPageEntity parametersPage, ProcessVariableEntity[] variables, ParameterEntity[] globalParams, IDrataliaTraceEvent eventEntity)
        {
            // The page and the arrays are stored by reference, and any of them may be null.
            GetAllEntitiesForProcessParametersPageResult = getAllEntitiesForProcessParametersPageResult;
            ParametersPage = parametersPage;
            Variables = variables;
            GlobalParams = globalParams;
            // The trace event is stored independently of the result flag.
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the execution of the method
        /// </summary>
        public bool GetAllEntitiesForProcessParametersPageResult { get; set; }

        /// <summary>
        /// Gets or sets the returned process prompts page
        /// </summary>
        public ProcessParametersPageEntity ParametersPage { get; set; }

        /// <summary>
        /// Gets or sets all available variables
        /// </summary>
        public ProcessVariableEntity[] Variables { get; set; }

        /// <summary>
        /// Gets or sets all available global parameters
        /// </summary>
        public ParameterEntity[] GlobalParams { get; set; }


        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
