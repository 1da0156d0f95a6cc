/*
 * Carries only a login token for a configuration-list call, set either through the constructor or
 * through the property.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetConfigListRequest
    {
        public GetConfigListRequest()
        {

        }

        public GetConfigListRequest(string loginToken)
        {
            LoginToken = loginToken;
        }

        public string LoginToken { get; set; }
    }
}
