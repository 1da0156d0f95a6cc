/*
 * Returns two independent booleans, CanProcessJobResult and Success, plus a trace event. The
 * constructor takes them in that order, so swapping the first two arguments still compiles but
 * mixes the two values up.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class CanProcessJobResponse
    {
        public CanProcessJobResponse()
        { 
        
        }

        public CanProcessJobResponse(bool canProcessJobResult, 
                                     bool success,
                                     IDrataliaTraceEvent eventEntity)
        {
            CanProcessJobResult = canProcessJobResult;
            Success = success;
            EventEntity = eventEntity;
        }

        public bool CanProcessJobResult { get; set; }

        public bool Success { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
