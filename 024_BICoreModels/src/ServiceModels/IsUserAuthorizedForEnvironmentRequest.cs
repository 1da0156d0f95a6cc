/*
 * Asks whether the user behind a login token may use the environment with the given id.
 */
namespace BICoreModels.ServiceModels
{
    public class IsUserAuthorizedForEnvironmentRequest
    {
        public IsUserAuthorizedForEnvironmentRequest() { }

        public IsUserAuthorizedForEnvironmentRequest(string loginToken, string envId)
        {
            LoginToken = loginToken;
            EnvId = envId;
        }
        public string LoginToken { get; set; }

        public string EnvId { get; set; }
    }
}
