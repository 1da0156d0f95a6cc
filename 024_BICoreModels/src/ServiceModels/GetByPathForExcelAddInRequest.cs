namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request for the Get By Path for the Excel Add-In service method
    /// </summary>
    public class GetByPathForExcelAddInRequest
    {
        /// <summary>
        /// Default constructor for GetByPathForExcelAddInRequest class
        /// </summary>
        public GetByPathForExcelAddInRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="path">The path of the request, initializes the "Path" property</param>
        public GetByPathForExcelAddInRequest(string path)
        {
            // The path is stored unchecked.
            Path = path;
        }

        /// <summary>
        /// Gets or sets the path of the request
        /// </summary>
        public string Path { get; set; }
    }
}
