/*
 * Checks a login token for the add-in along with a username; the constructor's lowercase parameter
 * logintoken sets LoginToken.
 */
namespace BICoreModels.ServiceModels
{
    public class IsTokenValidForExcelAddInRequest
    {
        public IsTokenValidForExcelAddInRequest() { }

        public IsTokenValidForExcelAddInRequest(string logintoken, string username)
        {
            LoginToken = logintoken;
            Username = username;
        }
        public string LoginToken { get; set; }

        public string Username { get; set; }
    }
}
