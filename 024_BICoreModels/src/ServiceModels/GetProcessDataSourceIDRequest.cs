/*
 * Carries a login token and a process identifier for looking up that process's data-source
 * identifier.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessDataSourceIDRequest
    /// </summary>
    public class GetProcessDataSourceIDRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessDataSourceIDRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="token"></param>
        /// <param name="processId"></param>
        public GetProcessDataSourceIDRequest(string token, string processId)
        {
            // The first parameter is named token yet fills LoginToken, which matters to callers
            // using named arguments.
            LoginToken = token;
            ProcessId = processId;
        }

        public string LoginToken { get; set; }
        public string ProcessId { get; set; }
    }
}
