/*
 * Reply carrying a success flag, a BIProcess and a trace event. The constructor stores the process
 * reference as passed, so the reply and the caller share one object. The flag and Process are set
 * independently, and no rule ties one to the other.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessInfosByResourceTypeResponse
    {
        public GetProcessInfosByResourceTypeResponse()
        {
        }

        public GetProcessInfosByResourceTypeResponse(bool getProcessInfosByResourceTypeResult, BIProcess process, IDrataliaTraceEvent eventEntity)
        {
            GetProcessInfosByResourceTypeResult = getProcessInfosByResourceTypeResult;
            Process = process;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessInfosByResourceTypeResult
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
