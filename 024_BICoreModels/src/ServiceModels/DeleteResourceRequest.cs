/*
 * Carries the resource as an untyped object next to a separate ResourceTypeName string, together
 * with a login token.
 */
namespace BICoreModels.ServiceModels
{
    public class DeleteResourceRequest
    {
        public DeleteResourceRequest()
        {
        
        }

        public DeleteResourceRequest(string loginToken, object resource, string resourceTypeName)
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
