/*
 * Bundles a login token with domain, user name and password strings for a password check. It is
 * filled by the four-argument constructor or by setters on an empty instance.
 */
namespace BICoreModels.ServiceModels
{
    public class CheckPasswordRequest
    {
        public CheckPasswordRequest()
        { 
        
        }

        public CheckPasswordRequest(string loginToken, string domain, string userName, string password)
        {
            LoginToken = loginToken;
            Domain = domain;
            UserName = userName;
            Password = password;
        }

        public string LoginToken { get; set; }
        
        public string Domain { get; set; }
        
        public string UserName { get; set; }
        
        public string Password { get; set; }
    }
}
