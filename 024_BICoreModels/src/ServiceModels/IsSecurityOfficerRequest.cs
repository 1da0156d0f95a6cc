/*
 * Carries only the login token needed to check whether the caller is a security officer.
 */
namespace BICoreModels.ServiceModels
{
    public class IsSecurityOfficerRequest
    {
        public IsSecurityOfficerRequest() { }

        public IsSecurityOfficerRequest(string loginToken)
        {
            LoginToken = loginToken;
        }

        public string LoginToken { get; set; }
    }
}
