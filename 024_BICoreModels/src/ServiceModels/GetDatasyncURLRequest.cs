/*
 * Carries only the login token for the call whose response returns a URL.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetDatasyncURLRequest
    {
        public GetDatasyncURLRequest()
        {

        }

        public GetDatasyncURLRequest(string loginToken)
        {
            LoginToken = loginToken;
        }

        public string LoginToken { get; set; }
    }
}
