using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The response of a FindUsedProcessParameters request
    /// </summary>
    public class FindUsedProcessParametersResponse
    {
        /// <summary>
        /// The result defaults to false, and the pages and trace event default to null, until they
        /// are set.
        /// </summary>
        private bool _findUsedProcessParametersResultField;
        private ProcessParameterPageViewModel[] _parametersPagesField;
        private IDrataliaTraceEvent _eventEntityField;

        /// <summary>
        /// Default constructor for FindUsedProcessParametersResponse class
        /// </summary>
        public FindUsedProcessParametersResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="findUsedProcessParametersResult">The result of the FindUsedProcessParameters method execution, initializes the "FindUsedProcessParametersResult" property</param>
        /// <param name="parametersPages">A collection containing all pages with parameters that needs to be modified in order to apply the filters in the supplied fields, initializes the "ParametersPages" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public FindUsedProcessParametersResponse(bool findUsedProcessParametersResult, ProcessParameterPageViewModel[] parametersPages, IDrataliaTraceEvent eventEntity)
        {
            // Values are taken as given. Pages may be null or empty even when the result is true.
            FindUsedProcessParametersResult = findUsedProcessParametersResult;
            ParametersPages = parametersPages;
            // The trace event is stored independently of the result flag.
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the FindUsedProcessParameters method execution
        /// </summary>
        public bool FindUsedProcessParametersResult { get => _findUsedProcessParametersResultField; set => _findUsedProcessParametersResultField = value; }

        /// <summary>
        /// Gets or sets a collection of all pages with parameters that needs to be modified in order to apply the filters in the supplied fields
        /// </summary>
        public ProcessParameterPageViewModel[] ParametersPages { get => _parametersPagesField; set => _parametersPagesField = value; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get => _eventEntityField; set => _eventEntityField = value; }
    }
}
