/*
 * Holds the registry completion flag and a trace event. Its only constructor takes both, so new
 * CompleteRegistryResponse() does not compile.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class CompleteRegistryResponse
    {
        public bool CompleteRegistryResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        public CompleteRegistryResponse(bool result, IDrataliaTraceEvent eventEntity)
        {
            CompleteRegistryResult = result;
            EventEntity = eventEntity;
        }
    }
}
