/*
 * Carries a login token as the only input of a request. Both constructors just set that one
 * property and check nothing.
 */
namespace BICoreModels.ServiceModels
{
    public class GetAllUsernamesWithUserTypeRequest
    {
        public GetAllUsernamesWithUserTypeRequest()
        {
        }

        public GetAllUsernamesWithUserTypeRequest(string loginToken)
        {
            LoginToken = loginToken;
        }

        public string LoginToken
        {
            get;
            set;
        }
    }
}
