/*
 * Reply to the resolved-parameters request, shaped like the plain by-resource-type reply: a
 * success flag, a BIProcess and a trace event. Only the name of the flag property differs, so code
 * reading either reply must use the matching property name.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessInfosByResourceTypeWithResolvedParametersResponse
    {
        public GetProcessInfosByResourceTypeWithResolvedParametersResponse()
        {
        }

        public GetProcessInfosByResourceTypeWithResolvedParametersResponse(bool getProcessInfosByResourceTypeWithResolvedParametersResult, BIProcess process, IDrataliaTraceEvent eventEntity)
        {
            GetProcessInfosByResourceTypeWithResolvedParametersResult = getProcessInfosByResourceTypeWithResolvedParametersResult;
            Process = process;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessInfosByResourceTypeWithResolvedParametersResult
        {
            get;
            set;
        }

        public BIProcess Process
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
