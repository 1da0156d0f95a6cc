using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Payload to add or update a run-now job.
    /// </summary>
    public class AddOrUpdateRunNowJobRequest
    {
        /// <summary>
        /// Default constructor
        /// </summary>
        public AddOrUpdateRunNowJobRequest()
        {
        }

        /// <summary>
        /// Constructor
        /// </summary>
        public AddOrUpdateRunNowJobRequest(string loginToken, OlapJobViewModel job)
        {
            // The job is stored by reference.
            LoginToken = loginToken;
            Job = job;
        }

        /// <summary>
        /// Gets\sets LoginToken
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets\sets Job
        /// </summary>
        public OlapJobViewModel Job { get; set; }
    }
}
