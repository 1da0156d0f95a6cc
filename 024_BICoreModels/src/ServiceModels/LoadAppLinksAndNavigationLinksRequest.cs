/*
 * Asks for app links and navigation links for one process id, along with the caller's login token.
 */
namespace BICoreModels.ServiceModels
{
    public class LoadAppLinksAndNavigationLinksRequest
    {
        public LoadAppLinksAndNavigationLinksRequest() { }

        public LoadAppLinksAndNavigationLinksRequest(string loginToken, string processId)
        {
            LoginToken = loginToken;
            ProcessId = processId;
        }

        public string LoginToken { get; set; }

        public string ProcessId { get; set; }
    }
}
