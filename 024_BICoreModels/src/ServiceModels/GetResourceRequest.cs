/*
 * Asks for a resource by a login token, an Id typed as object and a resource type name. Because Id
 * is object, any value fits, including a boxed number or null. Nothing here checks that Id matches
 * ResourceTypeName.
 */
namespace BICoreModels.ServiceModels
{
    public class GetResourceRequest
    {
        public GetResourceRequest()
        {
        }

        public GetResourceRequest(string loginToken, object id, string resourceTypeName)
        {
            LoginToken = loginToken;
            Id = id;
            ResourceTypeName = resourceTypeName;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public object Id
        {
            get;
            set;
        }

        public System.String ResourceTypeName
        {
            get;
            set;
        }
    }
}
