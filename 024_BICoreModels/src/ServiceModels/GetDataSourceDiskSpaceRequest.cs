namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetDataSourceDiskSpaceRequest
    /// </summary>
    public class GetDataSourceDiskSpaceRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetDataSourceDiskSpaceRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        public GetDataSourceDiskSpaceRequest(string loginToken)
        {
            // Only the token is needed for this request; there is no data source identifier.
            LoginToken = loginToken;

        }

        /// <summary>
        /// LoginToken
        /// </summary>
        public string LoginToken { get; set; }

    }
}
