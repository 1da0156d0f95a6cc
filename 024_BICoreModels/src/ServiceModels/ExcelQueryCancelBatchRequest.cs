using System;

namespace BICoreModels.ServiceModels
{    /// <summary>
    /// Represents a request to cancel an Excel query batch operation. This class holds the identifier of the query
    /// batch that needs to be canceled.
    /// </summary>
    /// <remarks>
    /// The request includes a token uniquely identifying the query batch. This token is essential for locating and
    /// cancelling the specific operation within the Excel query processing system.
    /// </remarks>
    [Serializable]
    public class ExcelQueryCancelBatchRequest
    {
        /// <summary>
        /// Gets or sets the unique token identifying a specific query batch.
        /// </summary>
        public string _requestToken;

        /// <summary>
        /// Default constructor for ExcelQueryCancelBatchRequest class
        /// </summary>
        public ExcelQueryCancelBatchRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="requestToken">The unique identifier of the current data block request, initializes the '_requestToken' field</param>
        public ExcelQueryCancelBatchRequest(string requestToken)
        {
            // This goes through the RequestToken property, which only writes the public
            // _requestToken field. Both names share one store, so a serializer that reads fields
            // and one that reads properties see the same token.
            this.RequestToken = requestToken;
        }

        /// <summary>
        /// Gets or sets the unique request token for this request.
        /// </summary>
        public string RequestToken { get => _requestToken; set => _requestToken = value; }
    }
}
