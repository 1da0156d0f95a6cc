/*
 * Asks to load every cube for a job by id, with optional next and last run times. The constructor
 * copies all six values as given.
 */
using System;

namespace BICoreModels.ServiceModels
{
    public class LoadAllCubeByJobIDRequest
    {
        public LoadAllCubeByJobIDRequest() { }
        public LoadAllCubeByJobIDRequest(string loginToken, string jobID, TimeSpan? nextRunDateOffSet, DateTime? nextRunDateTime, TimeSpan? lastRunDateOffSet, DateTime? lastRunDateTime)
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
        /// <summary>
        /// Next and last run each have a nullable DateTime and a nullable TimeSpan. All four are
        /// set independently, so either half of a pair can be null while the other holds a value.
        /// </summary>
        public TimeSpan? NextRunDateOffSet { get; set; }
        public DateTime? NextRunDateTime { get; set; }
        public TimeSpan? LastRunDateOffSet { get; set; }
        public DateTime? LastRunDateTime { get; set; }
    }
}
