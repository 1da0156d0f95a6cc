/*
 * Request to refresh an OLAP cube by job id, with optional next and last run times. Each time is a
 * nullable DateTime with its own nullable TimeSpan offset.
 */
using BICoreModels.BusinessEntities;
using System;

namespace BICoreModels.ServiceModels
{
    public class RefreshOlapCubeByJobIDRequest
    {
        public RefreshOlapCubeByJobIDRequest() { }

        /// <summary>
        /// Takes the run times as next offset, next time, last offset, last time. Any of the four
        /// may be null on its own, and no check pairs a time with its offset.
        /// </summary>
        public RefreshOlapCubeByJobIDRequest(string loginToken, string jobID, TimeSpan? nextRunDateOffSet, DateTime? nextRunDateTime, TimeSpan? lastRunDateOffSet, DateTime? lastRunDateTime)
        {
            LoginToken = loginToken;
            JobID = jobID;
            NextRunDateOffSet = nextRunDateOffSet;
            NextRunDateTime = nextRunDateTime;
            LastRunDateOffSet = lastRunDateOffSet;
            LastRunDateTime = lastRunDateTime;
        }

        public string LoginToken { get; set; }
        public string JobID { get; set; }
        public TimeSpan? NextRunDateOffSet { get; set; }
        public DateTime? NextRunDateTime { get; set; }
        public TimeSpan? LastRunDateOffSet { get; set; }
        public DateTime? LastRunDateTime { get; set; }
    }
}
