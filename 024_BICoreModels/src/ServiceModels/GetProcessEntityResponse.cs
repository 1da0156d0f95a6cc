/*
 * Pairs a success flag with a fetched process and a trace event. Nothing links the flag to
 * Process, so a consumer cannot assume Process is non-null when the flag is true, or null when it
 * is false.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessEntityResponse
    {
        public GetProcessEntityResponse()
        {
        }

        public GetProcessEntityResponse(bool getProcessEntityResult, IProcess process, IDrataliaTraceEvent eventEntity)
        {
            GetProcessEntityResult = getProcessEntityResult;
            Process = process;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessEntityResult
        {
            get;
            set;
        }

        public IProcess Process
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
