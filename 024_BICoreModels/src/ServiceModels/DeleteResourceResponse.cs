/*
 * Holds the resource deletion result and its trace event, filled by the two-argument constructor
 * or by setters after the empty one.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class DeleteResourceResponse
    {
        public DeleteResourceResponse()
        {
        
        }

        public DeleteResourceResponse(bool deleteResourceResult, IDrataliaTraceEvent eventEntity)
        {
            DeleteResourceResult = deleteResourceResult;
            EventEntity = eventEntity;
        }

        public bool DeleteResourceResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
