using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The response of the GetAllReportingTrees service method
    /// </summary>
    public class GetAllReportingTreesResponse
    {
        /// <summary>
        /// Default constructor of GetAllReportingTreesResponse class
        /// </summary>
        public GetAllReportingTreesResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="getAllReportingTreesResult">The result of the execution of the GetAllReportingTrees method, initializes the "GetAllReportingTreesResult" property</param>
        /// <param name="reportingTreeList">The list of all Reporting Trees, initializes the "ReportingTreeList" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public GetAllReportingTreesResponse(bool getAllReportingTreesResult, ReportingTreeViewModel[] reportingTreeList, IDrataliaTraceEvent eventEntity)
        {
            // The list array is shared with the caller and may be null or empty.
            GetAllReportingTreesResult = getAllReportingTreesResult;
            ReportingTreeList = reportingTreeList;
            // The trace event is stored independently of the result.
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the execution of the GetAllReportingTrees method 
        /// </summary>
        public bool GetAllReportingTreesResult { get; set; }

        /// <summary>
        /// Gets or sets the list of all Reporting Trees
        /// </summary>
        public ReportingTreeViewModel[] ReportingTreeList { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
