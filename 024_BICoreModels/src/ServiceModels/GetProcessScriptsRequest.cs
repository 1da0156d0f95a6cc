/*
 * Keys its request on an InfoPageId rather than a process id, and sends it with the login token
 * and a GetForEdit flag. That flag stays false unless it is set.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessScriptsRequest
    {
        public GetProcessScriptsRequest()
        {
        }

        public GetProcessScriptsRequest(string loginToken, string infoPageId, bool getForEdit)
        {
            LoginToken = loginToken;
            InfoPageId = infoPageId;
            GetForEdit = getForEdit;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String InfoPageId
        {
            get;
            set;
        }

        public System.Boolean GetForEdit
        {
            get;
            set;
        }
    }
}
