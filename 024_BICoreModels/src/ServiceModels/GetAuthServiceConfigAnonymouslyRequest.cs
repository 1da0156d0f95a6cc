using System.Linq;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request for getting information about an auth service 
    /// </summary>
    public class GetAuthServiceConfigAnonymouslyRequest
    {
        /// <summary>
        /// Default constructor for GetAuthServiceConfigAnonymouslyRequest class
        /// </summary>
        public GetAuthServiceConfigAnonymouslyRequest() { }

        /// <summary>
        /// Overloaded constructor for the request, which is used for regular service requests
        /// </summary>
        /// <param name="cpPath">The centralPoint path of the responsableCentralPoint, initializes the "CpPath" property</param>
        /// <param name="serviceId">The unique identification of the service from which we should get the info, initializes the "ServiceId" property</param>
        public GetAuthServiceConfigAnonymouslyRequest(string cpPath, string serviceId)
        {
            // Both identifiers are stored unchecked.
            CpPath = cpPath;
            // ServiceId selects which service's configuration is returned.
            ServiceId = serviceId;
        }

        /// <summary>
        /// Gets or sets the centralPoint path of the responsableCentralPoint
        /// </summary>
        public string CpPath { get; set; }

        /// <summary>
        /// Gets or sets the unique identification of the service from which we should get the info
        /// </summary>
        public string ServiceId { get; set; }
    }
}
