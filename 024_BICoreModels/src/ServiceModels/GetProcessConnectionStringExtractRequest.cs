/*
 * Carries a login token, a process identifier and an environment identifier for the extract
 * variant of the connection-string call; it has the same members as the plain connection-string
 * request but is a separate type.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessConnectionStringExtractRequest
    /// </summary>
    public class GetProcessConnectionStringExtractRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessConnectionStringExtractRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="processId"></param>
        /// <param name="environmentId"></param>
        public GetProcessConnectionStringExtractRequest(string loginToken, string processId, string environmentId)
        {
            // Copies the arguments unchanged, environment identifier last.
            LoginToken = loginToken;
            ProcessId = processId;
            EnvironmentId = environmentId;
        }

        public string LoginToken { get; set; }
        public string ProcessId { get; set; }
        public string EnvironmentId { get; set; }
    }
}
