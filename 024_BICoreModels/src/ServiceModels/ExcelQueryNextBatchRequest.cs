using System;
using System.Linq;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Represents a request for the next batch of results from an Excel query, identified by a unique request token.
    /// This class is used to fetch subsequent batches of data related to a previously issued Excel query.
    /// </summary>
    /// <remarks>
    /// The <see cref="ExcelQueryNextBatchRequest"/> class is part of managing paginated query results and helps to retrieve
    /// additional data in smaller batches using the <c>RequestToken</c> as an identifier.
    /// </remarks>
    [Serializable]
    public class ExcelQueryNextBatchRequest
    {
        /// <summary>
        /// Gets or sets the unique token identifying a specific query batch.
        /// </summary>
        public string _requestToken;

        /// <summary>
        /// Default constructor for ExcelQueryNextBatchRequest class
        /// </summary>
        public ExcelQueryNextBatchRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes the query batch request parameters
        /// </summary>
        /// <param name="requestToken">The unique identifier of the current data block request, initializes the '_requestToken' field</param>
        public ExcelQueryNextBatchRequest(string requestToken)
        {
            // The constructor assigns through the property, which writes the public _requestToken
            // field. A null token is stored as is.
            RequestToken = requestToken;
        }

        /// <summary>
        /// Gets or sets the unique request token for this request.
        /// </summary>
        public string RequestToken { get => _requestToken; set => _requestToken = value; }
    }
}
