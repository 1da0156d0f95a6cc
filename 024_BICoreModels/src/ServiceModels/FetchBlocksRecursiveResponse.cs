using BICoreModels.Interfaces;
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Represents the response from the execution of BijOLAPExternalService.FetchBlocksRecursive method
    /// </summary>
    public class FetchBlocksRecursiveResponse
    {
        /// <summary>
        /// Default constructor for FetchBlocksRecursiveResponse class
        /// </summary>
        public FetchBlocksRecursiveResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes the necessary fields for the response
        /// </summary>
        /// <param name="fetchBlocksRecursiveResult">Represents the result of the request, initializes the "FetchBlocksRecursiveResult" property</param>
        /// <param name="data">Contains the return data of the database for the current Olap report, initializes the "Data" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public FetchBlocksRecursiveResponse(bool fetchBlocksRecursiveResult, List<string[]> data, IDrataliaTraceEvent eventEntity)
        {
            // The list is kept by reference. Each string array is one line of the report.
            FetchBlocksRecursiveResult = fetchBlocksRecursiveResult;
            Data = data;
            // The trace event is stored alongside the result. It may be non-null on either success
            // or failure.
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the request
        /// </summary>
        public bool FetchBlocksRecursiveResult { get; set; }

        /// <summary>
        /// Gets or sets the return data of the database for the Olap report
        /// </summary>
        public List<string[]> Data { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }

    }
}
