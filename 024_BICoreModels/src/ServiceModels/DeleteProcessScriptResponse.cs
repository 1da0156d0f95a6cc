/*
 * Returns whether the process script deletion succeeded, along with its trace event. The empty
 * constructor leaves the flag false and the event null.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class DeleteProcessScriptResponse
    {
        public DeleteProcessScriptResponse()
        {
        
        }

        public DeleteProcessScriptResponse(bool deleteProcessScriptResult, IDrataliaTraceEvent eventEntity)
        {
            DeleteProcessScriptResult = deleteProcessScriptResult;
            EventEntity = eventEntity;
        }
        
        public bool DeleteProcessScriptResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
