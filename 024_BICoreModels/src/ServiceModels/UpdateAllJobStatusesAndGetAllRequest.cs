/*
 * Carries just a login token; the parameterless constructor leaves it null.
 */
namespace BICoreModels.ServiceModels
{
    public class UpdateAllJobStatusesAndGetAllRequest
    {
        public string LoginToken { get; set; }

        public UpdateAllJobStatusesAndGetAllRequest()
        {
        }

        public UpdateAllJobStatusesAndGetAllRequest(string loginToken)
        {
            LoginToken = loginToken;
        }
    }
}
