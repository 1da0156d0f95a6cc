namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request for Get By Hostname For ExcelAddIn service method
    /// </summary>
    public class GetByHostNameForExcelAddInRequest
    {
        /// <summary>
        /// Default constructor for GetByHostNameForExcelAddInRequest class
        /// </summary>
        public GetByHostNameForExcelAddInRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="hostname">The hostname of the request, initializes the "Hostname" property</param>
        public GetByHostNameForExcelAddInRequest(string hostname)
        {
            // The hostname is stored as given, with no normalisation or check.
            Hostname = hostname;
        }

        /// <summary>
        /// Gets or sets the hostname of the request
        /// </summary>
        public string Hostname { get; set; }
    }
}
