namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request for GetByPath service method
    /// </summary>
    public class GetByPathRequest
    {
        /// <summary>
        /// Default constructor for GetByPathRequest class
        /// </summary>
        public GetByPathRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="path">The path of the central point, initializes the "Path" property</param>
        public GetByPathRequest(string path)
        {
            // The path is stored as given, and null is accepted.
            Path = path;
        }

        /// <summary>
        /// Gets or sets the path of the central point
        /// </summary>
        public string Path { get; set; }
    }
}
