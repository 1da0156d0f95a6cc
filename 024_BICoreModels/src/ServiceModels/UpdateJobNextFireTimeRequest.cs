using System;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Asks to update a job's next fire time, relative to a threshold.
    /// </summary>
    public class UpdateJobNextFireTimeRequest
    {
        #region Constructors (2)

        /// <summary>
        /// ThresholdTime then stays at its default, DateTime.MinValue, until it is set.
        /// </summary>
        public UpdateJobNextFireTimeRequest()
        {
        }

        /// <summary>
        /// The time is stored unchanged, so its DateTimeKind is kept as given.
        /// </summary>
        public UpdateJobNextFireTimeRequest(string loginToken, JobEntity job, DateTime thresholdTime)
        {
            LoginToken = loginToken;
            Job = job;
            ThresholdTime = thresholdTime;
        }

        #endregion Constructors

        #region Properties (3)

        /// <summary>
        /// Gets or sets the job.
        /// </summary>
        /// <value>
        /// The job.
        /// </value>
        public JobEntity Job { get; set; }

        /// <summary>
        /// Gets or sets the login token.
        /// </summary>
        /// <value>
        /// The login token.
        /// </value>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the threshold time.
        /// </summary>
        /// <value>
        /// The threshold time.
        /// </value>
        public DateTime ThresholdTime { get; set; }

        #endregion Properties
    }
}
