/*
 * Carries a login token, a process identifier and an environment identifier for a
 * connection-string lookup of that process in that environment.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessConnectionStringRequest
    /// </summary>
    public class GetProcessConnectionStringRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessConnectionStringRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="processId"></param>
        /// <param name="environmentId"></param>
        public GetProcessConnectionStringRequest(string loginToken, string processId, string environmentId)
        {
            // Assigns each argument straight to its property with no check; a default instance
            // keeps all three null until set.
            LoginToken = loginToken;
            ProcessId = processId;
            EnvironmentId = environmentId;
        }

        public string LoginToken { get; set; }
        public string ProcessId { get; set; }
        public string EnvironmentId { get; set; }
    }
}
