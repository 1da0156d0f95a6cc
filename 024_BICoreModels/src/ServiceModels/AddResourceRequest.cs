/*
 * Request payload pairing a login token with a resource typed as object and a separate
 * ResourceTypeName string; nothing here validates either value.
 */
namespace BICoreModels.ServiceModels
{
    public class AddResourceRequest
    {
        public AddResourceRequest()
        {

        }

        public AddResourceRequest(string loginToken, object resource, string resourceTypeName)
        {
            LoginToken = loginToken;
            Resource = resource;
            ResourceTypeName = resourceTypeName;
        }

        public string LoginToken { get; set; }

        public object Resource { get; set; }

        public string ResourceTypeName { get; set; }
    }
}
