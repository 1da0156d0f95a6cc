/*
 * Names a process and carries the login token. The constructor stores both strings as given,
 * unchecked.
 */
namespace BICoreModels.ServiceModels
{
    public class GetTranslationSetRequest
    {
        public GetTranslationSetRequest()
        {
        }

        public GetTranslationSetRequest(string loginToken, string processId)
        {
            LoginToken = loginToken;
            ProcessId = processId;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String ProcessId
        {
            get;
            set;
        }
    }
}
