/*
 * Holds the result flag of a job status change and the trace event that goes with it, set through
 * the two-argument constructor or through the setters.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class ChangeJobsStatusResponse
    {
        public ChangeJobsStatusResponse()
        {
        
        }

        public ChangeJobsStatusResponse(bool changeJobsStatusResult, IDrataliaTraceEvent eventEntity)
        {
            ChangeJobsStatusResult = changeJobsStatusResult;
            EventEntity = eventEntity;
        }

        public bool ChangeJobsStatusResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
