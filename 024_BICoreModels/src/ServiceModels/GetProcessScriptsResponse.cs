/*
 * Reply carrying a success flag, an array of InfoPageScriptEntity and a trace event. The array is
 * stored by reference, so the reply and the constructor's caller share it. Null and an empty array
 * are both accepted and kept as given.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessScriptsResponse
    {
        public GetProcessScriptsResponse()
        {
        }

        public GetProcessScriptsResponse(bool getProcessScriptsResult, InfoPageScriptEntity[] scriptEntities, IDrataliaTraceEvent eventEntity)
        {
            GetProcessScriptsResult = getProcessScriptsResult;
            ScriptEntities = scriptEntities;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessScriptsResult
        {
            get;
            set;
        }

        public InfoPageScriptEntity[] ScriptEntities
        {
            get;
            set;
        }

        public IDrataliaTraceEvent EventEntity
        {
            get;
            set;
        }
    }
}
