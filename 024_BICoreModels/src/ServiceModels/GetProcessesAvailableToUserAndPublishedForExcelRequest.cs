/*
 * Sends a login token and a user id, both strings. The constructor assigns them in that order and
 * checks neither.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessesAvailableToUserAndPublishedForExcelRequest
    {
        public GetProcessesAvailableToUserAndPublishedForExcelRequest()
        {
        }

        public GetProcessesAvailableToUserAndPublishedForExcelRequest(string loginToken, string userId)
        {
            LoginToken = loginToken;
            UserId = userId;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String UserId
        {
            get;
            set;
        }
    }
}
