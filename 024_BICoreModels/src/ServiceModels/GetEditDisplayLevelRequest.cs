/*
 * Carries a login token and a process identifier for a call that reads edit and display levels.
 */
namespace BICoreModels.ServiceModels
{
    public class GetEditDisplayLevelRequest
    {
        public GetEditDisplayLevelRequest()
        {

        }

        public GetEditDisplayLevelRequest(string loginToken, string processId)
        {
            LoginToken = loginToken;
            ProcessId = processId;
        }

        public string LoginToken { get; set; }
        public string ProcessId { get; set; }
    }
}
