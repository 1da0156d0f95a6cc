/*
 * Reports the orphaned-jobs update's outcome as a result flag, whose property name ends in
 * ResponseResult, plus the trace event; default construction leaves false and null.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class UpdateOrphanedJobsResponse
    {
        #region Constructors (2)

        public UpdateOrphanedJobsResponse()
        {
        }

        public UpdateOrphanedJobsResponse(bool updateOrphanedJobsResponseResult, IDrataliaTraceEvent eventEntity)
        {
            UpdateOrphanedJobsResponseResult = updateOrphanedJobsResponseResult;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool UpdateOrphanedJobsResponseResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
