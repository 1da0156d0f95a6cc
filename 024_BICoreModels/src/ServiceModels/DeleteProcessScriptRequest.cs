/*
 * Points at one script through a process id string and an InfoPageScriptEntity, and sends them
 * with a login token. The constructor assigns all three arguments exactly as given, and the empty
 * constructor leaves them null.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class DeleteProcessScriptRequest
    {
        public DeleteProcessScriptRequest()
        { 
        
        }

        public DeleteProcessScriptRequest(string loginToken, string processId, InfoPageScriptEntity scriptEntity) 
        {
            LoginToken = loginToken;
            ProcessId = processId;
            ScriptEntity = scriptEntity;
        }

        public string LoginToken { get; set; }

        public string ProcessId { get; set; }

        public InfoPageScriptEntity ScriptEntity { get; set; }
    }
}
