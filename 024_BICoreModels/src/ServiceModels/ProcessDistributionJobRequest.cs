/*
 * Request to run a distribution job, with a login token and a JobEntity.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class ProcessDistributionJobRequest
    {
        public ProcessDistributionJobRequest()
        {
        }

        /// <summary>
        /// Stores the token and the job as given.
        /// </summary>
        public ProcessDistributionJobRequest(string loginToken, JobEntity job)
        {
            LoginToken = loginToken;
            Job = job;
        }

        public string LoginToken { get; set; }
        public JobEntity Job { get; set; }
    }
}
