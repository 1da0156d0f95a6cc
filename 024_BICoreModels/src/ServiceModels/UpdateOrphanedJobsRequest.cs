/*
 * Carries only a login token for the orphaned-jobs update; the parameterless constructor leaves it
 * null until set.
 */
namespace BICoreModels.ServiceModels
{
    public class UpdateOrphanedJobsRequest
    {
        #region Constructors (2)

        public UpdateOrphanedJobsRequest()
        {
        }

        public UpdateOrphanedJobsRequest(string loginToken)
        {
            LoginToken = loginToken;
        }

        #endregion Constructors

        #region Properties (1)

        public string LoginToken { get; set; }

        #endregion Properties
    }
}
