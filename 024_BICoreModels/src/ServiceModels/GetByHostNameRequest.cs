namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request for getting central point information by the host name
    /// </summary>
    public class GetByHostNameRequest
    {
        /// <summary>
        /// Default constructor for GetByHostNameRequest class
        /// </summary>
        public GetByHostNameRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="hostName">Host name used to search for the exact central point, initializes the "HostName" property</param>
        public GetByHostNameRequest(string hostName)
        {
            // The host name is stored unchanged, with no trimming or case folding.
            HostName = hostName;
        }

        /// <summary>
        /// Gets or sets the host name used to search for the exact central point
        /// </summary>
        public string HostName { get; set; }
    }
}
