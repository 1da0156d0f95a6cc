/*
 * Carries the five string inputs for reading a view's page setups and filter: login token,
 * environment, process, view identifier and view type.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetPageSetupsAndFilterRequest
    /// </summary>
    public class GetPageSetupsAndFilterRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetPageSetupsAndFilterRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="envId"></param>
        /// <param name="processId"></param>
        /// <param name="viewId"></param>
        /// <param name="viewType"></param>
        public GetPageSetupsAndFilterRequest(string loginToken, string envId, string processId, string viewId, string viewType)
        {
            // Copies the arguments in order; ViewType is a free string, so any value passes
            // through unchecked.
            LoginToken = loginToken;
            EnvId = envId;
            ProcessId = processId;
            ViewId = viewId;
            ViewType = viewType;
        }

        /// <summary>
        /// A default-constructed request has all five strings null until each is set.
        /// </summary>
        public string LoginToken { get; set; }

        public string EnvId { get; set; }

        public string ProcessId { get; set; }

        public string ViewId { get; set; }

        public string ViewType { get; set; }
    }
}
