/*
 * Carries a login token, an environment identifier and a process identifier for fetching one
 * process entity; its members match the drop-scripts request but it is a separate type.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessEntityRequest
    /// </summary>
    public class GetProcessEntityRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessEntityRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="envId"></param>
        /// <param name="processId"></param>
        public GetProcessEntityRequest(string loginToken, string envId, string processId)
        {
            // Assigns the arguments unchanged, with no null check.
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
        }

        public string LoginToken { get; set; }
        public string EnvId { get; set; }
        public string ProcessId { get; set; }
    }
}
