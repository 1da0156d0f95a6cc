/*
 * Carries only the login token needed to list app links.
 */
namespace BICoreModels.ServiceModels
{
    public class LoadAppLinksRequest
    {
        public LoadAppLinksRequest() { }

        public LoadAppLinksRequest(string loginToken)
        {
            LoginToken = loginToken;
        }

        public string LoginToken { get; set; }
    }
}
