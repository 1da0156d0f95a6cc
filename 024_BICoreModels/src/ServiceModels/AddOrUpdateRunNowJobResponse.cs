using BICoreModels.ViewModels;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// NewJob is the job as saved, and it goes back to the caller.
    /// </summary>
    public class AddOrUpdateRunNowJobResponse
    {
        /// <summary>
        /// Default constructor
        /// </summary>
        public AddOrUpdateRunNowJobResponse()
        {
        }

        /// <summary>
        /// Constructor
        /// </summary>
        public AddOrUpdateRunNowJobResponse(bool addOrUpdateRunNowJobResult, OlapJobViewModel newJob, IDrataliaTraceEvent eventEntity)
        {
            AddOrUpdateRunNowJobResult = addOrUpdateRunNowJobResult;
            NewJob = newJob;
            // The trace event holds the error raised by the call.
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets\sets result
        /// </summary>
        public bool AddOrUpdateRunNowJobResult { get; set; }

        /// <summary>
        /// Gets\sets newJob
        /// </summary>
        public OlapJobViewModel NewJob { get; set; }

        /// <summary>
        /// Gets\sets event entity
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
