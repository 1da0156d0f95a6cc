/*
 * Reply with a success flag, a ViewEntity and a trace event, and unlike the view-infos reply it
 * has no BIProcess member. The constructor stores each argument unchanged, so the entity is shared
 * with the caller.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessViewResponse
    {
        public GetProcessViewResponse()
        {
        }

        public GetProcessViewResponse(bool getProcessViewResult, ViewEntity processViewEntity, IDrataliaTraceEvent eventEntity)
        {
            GetProcessViewResult = getProcessViewResult;
            ProcessViewEntity = processViewEntity;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessViewResult
        {
            get;
            set;
        }

        public ViewEntity ProcessViewEntity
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
