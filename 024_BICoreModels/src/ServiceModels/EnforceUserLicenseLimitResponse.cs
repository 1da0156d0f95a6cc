/*
 * Returns the result of the license limit enforcement and its trace event. The constructor's
 * parameter is named result, but it fills EnforceUserLicenseLimitResult.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class EnforceUserLicenseLimitResponse
    {
        public EnforceUserLicenseLimitResponse()
        { 
        
        }

        public EnforceUserLicenseLimitResponse(bool result, IDrataliaTraceEvent eventEntity)
        {
            EnforceUserLicenseLimitResult = result;
            EventEntity = eventEntity;
        }

        public bool EnforceUserLicenseLimitResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
