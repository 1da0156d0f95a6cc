/*
 * Request that asks which environments the logged-in user may access. It carries only the login
 * token.
 */
using BICoreModels.Interfaces;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class LoadUserAuthorizedEnvironmentsRequest
    {
        public LoadUserAuthorizedEnvironmentsRequest()
        { }

        public LoadUserAuthorizedEnvironmentsRequest(string loginToken)
        {
            LoginToken = loginToken;
        }
        public string LoginToken { get; set; }
    }
}
