using System.Linq;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request for getting the mapped Dratalia user id of an auth service user
    /// </summary>
    public class GetAuthServiceUserNameAnonymouslyRequest
    {
        /// <summary>
        /// Default constructor for GetAuthServiceUserNameAnonymouslyRequest class
        /// </summary>
        public GetAuthServiceUserNameAnonymouslyRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request, which is used for the web requests
        /// </summary>
        /// <param name="cpPath">The centralPoint path of the responsableCentralPoint, initializes the "CpPath" property</param>
        /// <param name="serviceId">The unique identification of the service from which we should get Dratalia user name, initializes the "ServiceId" property</param>
        /// <param name="externalUserIdentifier">The external username of the user, initializes the "ExternalUserIdentifier" property</param>
        public GetAuthServiceUserNameAnonymouslyRequest(string cpPath, string serviceId, string externalUserIdentifier)
        {
            // All three strings are stored as given. ExternalUserIdentifier is the name to map to
            // a user.
            CpPath = cpPath;
            ServiceId = serviceId;
            // Null and empty identifiers are accepted here without any check.
            ExternalUserIdentifier = externalUserIdentifier;
        }

        /// <summary>
        /// Gets or sets the centralPoint path of the responsableCentralPoint
        /// </summary>
        public string CpPath { get; set; }

        /// <summary>
        /// Gets or sets the unique identification of the service from which we should get Dratalia user name
        /// </summary>
        public string ServiceId { get; set; }

        /// <summary>
        /// Gets or sets the external username of the user
        /// </summary>
        public string ExternalUserIdentifier { get; set; }
    }
}
