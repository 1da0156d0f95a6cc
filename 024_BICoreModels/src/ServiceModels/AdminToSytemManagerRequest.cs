using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Payload for admin view to SystemManager
    /// </summary>
    public class AdminToSytemManagerRequest
    {
        /// <summary>
        /// AdminToSystemManagerRequest Constructor
        /// </summary>
        public AdminToSytemManagerRequest()
        {

        }

        /// <summary>
        /// AdminToSystemManagerRequest Constructor
        /// </summary>
        public AdminToSytemManagerRequest(string loginToken)
        {
            // The login token is the only thing this request carries.
            LoginToken = loginToken;
        }

        #region Public Properties

        /// <summary>
        /// Gets/sets login token
        /// </summary>
        public string LoginToken { get; set; }

        #endregion
    }

    /// <summary>
    /// Response for admin view to SystemManager
    /// </summary>
    public class AdminToSytemManagerResponse
    {
        /// <summary>
        /// AdminToSystemManagerResponse Constructor
        /// </summary>
        public AdminToSytemManagerResponse()
        {

        }

        /// <summary>
        /// AdminToSystemManagerResponse Constructor
        /// </summary>
        public AdminToSytemManagerResponse(bool result, IDrataliaTraceEvent traceEvent)
        {
            // The event carries the server-side error when the result is false.
            AdminToSytemManagerResult = result;
            EventEntity = traceEvent;
        }

        /// <summary>
        /// Gets/sets the result. True - success, False - unsuccessful
        /// </summary>
        public bool AdminToSytemManagerResult { get; set; }

        /// <summary>
        /// Gets/sets the event entity that contains the error if raised on the server
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
