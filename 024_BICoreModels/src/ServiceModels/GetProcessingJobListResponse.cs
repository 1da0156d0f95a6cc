/*
 * Reply holding a success flag, a List of JobEntity and a trace event. The list is the caller's
 * own instance rather than a copy, so adding or removing jobs after construction changes what Jobs
 * returns.
 */
using System.Collections.Generic;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessingJobListResponse
    {
        public GetProcessingJobListResponse()
        {
        }

        public GetProcessingJobListResponse(bool getProcessingJobListResult, List<JobEntity> jobs, IDrataliaTraceEvent eventEntity)
        {
            GetProcessingJobListResult = getProcessingJobListResult;
            Jobs = jobs;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessingJobListResult
        {
            get;
            set;
        }

        public List<JobEntity> Jobs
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
