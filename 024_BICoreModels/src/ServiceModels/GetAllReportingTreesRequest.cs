namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request to be sent in order to get all Reporting Trees
    /// </summary>
    public class GetAllReportingTreesRequest
    {
        /// <summary>
        /// Default constructor of GetAllReportingTreesRequest class
        /// </summary>
        public GetAllReportingTreesRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="loginToken">The unique identification of the current user, initializes the "LoginToken" property</param>
        public GetAllReportingTreesRequest(string loginToken)
        {
            // The token is stored unchecked. It is the only input the request carries.
            LoginToken = loginToken;
        }

        /// <summary>
        /// Gets or sets the unique identification of the current user
        /// </summary>
        public string LoginToken { get; set; }
    }
}
