/*
 * Carries a login token and a process identifier for the call that lists predefined filters of
 * that process.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetPredefinedFiltersRequest
    /// </summary>
    public class GetPredefinedFiltersRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetPredefinedFiltersRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="processId"></param>
        public GetPredefinedFiltersRequest(string loginToken, string processId)
        {
            // Assigns both arguments unchanged; the parameterless constructor leaves them null.
            LoginToken = loginToken;
            ProcessId = processId;
        }


        public string LoginToken { get; set; }
        public string ProcessId { get; set; }
    }
}
