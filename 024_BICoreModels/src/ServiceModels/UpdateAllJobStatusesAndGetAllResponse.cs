/*
 * Returns a list of OlapJob items, with a result flag and the trace event, from the
 * update-all-statuses call.
 */
using System.Collections.Generic;
using BICoreModels.DomainModels;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class UpdateAllJobStatusesAndGetAllResponse
    {
        public UpdateAllJobStatusesAndGetAllResponse()
        {
        }

        /// <summary>
        /// The list is stored as given, so the receiver shares it with whoever built it; empty
        /// construction leaves Jobs null rather than empty.
        /// </summary>
        public UpdateAllJobStatusesAndGetAllResponse(bool updateAllJobStatusesAndGetAllResult, IList<OlapJob> jobs, IDrataliaTraceEvent eventEntity)
        {
            UpdateAllJobStatusesAndGetAllResult = updateAllJobStatusesAndGetAllResult;
            Jobs = jobs;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the jobs.
        /// </summary>
        /// <value>
        /// The jobs.
        /// </value>
        public IList<OlapJob> Jobs { get; set; }

        public bool UpdateAllJobStatusesAndGetAllResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
