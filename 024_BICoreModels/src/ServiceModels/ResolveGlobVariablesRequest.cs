/*
 * Bundles a login token, an environment ID, a process ID and a statement text for a Glob variable
 * resolution call.
 */
namespace BICoreModels.ServiceModels
{
    public class ResolveGlobVariablesRequest
    {
        #region Constructors (2)

        public ResolveGlobVariablesRequest()
        {
        }

        /// <summary>
        /// Arguments are stored in the order given; all four are strings, so the compiler does not
        /// catch envId and processId passed in the wrong order.
        /// </summary>
        public ResolveGlobVariablesRequest(string loginToken, string envId, string processId, string statement)
        {
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
            Statement = statement;
        }

        #endregion Constructors

        #region Properties (4)

        public string EnvId { get; set; }

        public string LoginToken { get; set; }

        public string ProcessId { get; set; }

        public string Statement { get; set; }

        #endregion Properties
    }
}
