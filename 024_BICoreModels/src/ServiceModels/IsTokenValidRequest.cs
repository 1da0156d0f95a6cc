/*
 * Checks a login token with a username and a path. The constructor sets all three properties in
 * order and does not validate them.
 */
namespace BICoreModels.ServiceModels
{
    public class IsTokenValidRequest
    {
        public IsTokenValidRequest() { }

        public IsTokenValidRequest(string loginToken, string username, string centralPointPath)
        {
            LoginToken = loginToken;
            Username = username;
            CentralPointPath = centralPointPath;
        }

        public string LoginToken { get; set; }

        public string Username { get; set; }

        public string CentralPointPath { get; set; }
    }
}
