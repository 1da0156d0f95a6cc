namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request for getting all enabled auth services
    /// </summary>
    public class GetAllEnabledAuthServicesRequest
    {
        /// <summary>
        /// Default constructor for GetAllEnabledAuthServicesRequest class 
        /// </summary>
        public GetAllEnabledAuthServicesRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request, which is used for the web requests
        /// </summary>
        /// <param name="cpPath">The centralPoint path of the responsableCentralPoint, initializes the "CpPath" property</param>
        public GetAllEnabledAuthServicesRequest(string cpPath)
        {
            // ShowAdmin is not set here, so it keeps its default of false.
            CpPath = cpPath;
        }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="cpPath">The centralPoint path of the responsableCentralPoint, initializes the "CpPath" property</param>
        /// <param name="showAdmin">Flag which show if also the activated admin login(and sso switch if exist) should be returned, initializes the "ShowAdmin" property</param>
        public GetAllEnabledAuthServicesRequest(string cpPath, bool showAdmin)
        {
            // This overload differs from the single-argument one only in setting ShowAdmin
            // explicitly.
            CpPath = cpPath;
            // When this is true, the admin login, and an SSO switch if one exists, are also to be
            // returned.
            ShowAdmin = showAdmin;
        }

        /// <summary>
        /// Gets or sets the centralPoint path of the responsableCentralPoint
        /// </summary>
        public string CpPath { get; set; }

        /// <summary>
        /// Gets or sets a flag which show if also the activated admin login(and sso switch if exist) should be returned
        /// </summary>
        public bool ShowAdmin { get; set; }
    }
}
