/*
 * Result of running a distribution job. It holds only a success flag and a trace event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class ProcessDistributionJobResponse
    {
        public ProcessDistributionJobResponse()
        {
        }

        /// <summary>
        /// Copies the flag and the trace event into their properties.
        /// </summary>
        public ProcessDistributionJobResponse(bool processDistributionJobResult, IDrataliaTraceEvent eventEntity)
        {
            ProcessDistributionJobResult = processDistributionJobResult;
            EventEntity = eventEntity;
        }

        public bool ProcessDistributionJobResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
