namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetGlobalPermissionsRequest
    /// </summary>
    public class GetGlobalPermissionsRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetGlobalPermissionsRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        public GetGlobalPermissionsRequest(string loginToken)
        {
            // The token is stored unchecked.
            LoginToken = loginToken;
        }

        public string LoginToken { get; set; }
    }
}
