/*
 * Names the jobs to run by an array of ID strings, along with a login token.
 */
namespace BICoreModels.ServiceModels
{
    public class RunJobRequest
    {
        #region Constructors (2)

        public RunJobRequest()
        {
        }

        public RunJobRequest(string loginToken, string[] jobIds)
        {
            LoginToken = loginToken;
            // Stores the caller's array reference itself, not a copy.
            JobIds = jobIds;
        }

        #endregion Constructors

        #region Properties (2)

        public string[] JobIds { get; set; }

        public string LoginToken { get; set; }

        #endregion Properties
    }
}
