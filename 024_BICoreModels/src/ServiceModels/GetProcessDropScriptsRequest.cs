/*
 * Carries a login token, an environment identifier and a process identifier for requesting the SQL
 * drop scripts of that process.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessDropScriptsRequest
    /// </summary>
    public class GetProcessDropScriptsRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessDropScriptsRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="envId"></param>
        /// <param name="processId"></param>
        public GetProcessDropScriptsRequest(string loginToken, string envId, string processId)
        {
            // Copies the three strings in order; a default instance leaves each null.
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
        }

        public string LoginToken { get; set; }
        public string EnvId { get; set; }
        public string ProcessId { get; set; }
    }
}
