using System.Linq;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request for returning all view ids from the given process id
    /// </summary>
    public class GetAllViewsIDsByProcessIDRequest
    {
        /// <summary>
        /// Default constructor for GetAllViewsIDsByProcessIDRequest class 
        /// </summary>
        public GetAllViewsIDsByProcessIDRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary class fields
        /// </summary>
        /// <param name="loginToken">Login Token of the session</param>
        /// <param name="processId">Process id</param>
        public GetAllViewsIDsByProcessIDRequest(string loginToken, string processId)
        {
            // Both values are stored as passed, including null.
            LoginToken = loginToken;
            ProcessId = processId;
        }

        /// <summary>
        /// Gets or sets the Login Token of the session
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the process id
        /// </summary>
        public string ProcessId { get; set; }
    }

}
