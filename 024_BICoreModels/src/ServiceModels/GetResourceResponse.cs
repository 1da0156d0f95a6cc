/*
 * Reply with a success flag, a Resource typed as object and a trace event. Callers must cast
 * Resource to the type they expect, and a wrong cast fails only at run time because the compiler
 * cannot check it.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetResourceResponse
    {
        public GetResourceResponse()
        {
        }

        public GetResourceResponse(bool getResourceResult, object resource, IDrataliaTraceEvent eventEntity)
        {
            GetResourceResult = getResourceResult;
            Resource = resource;
            EventEntity = eventEntity;
        }

        public System.Boolean GetResourceResult
        {
            get;
            set;
        }

        public object Resource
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
