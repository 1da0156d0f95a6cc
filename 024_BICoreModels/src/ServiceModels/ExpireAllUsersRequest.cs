namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Represents the request that will be sent in order to expire all of the users
    /// </summary>
    public class ExpireAllUsersRequest
    {
        /// <summary>
        /// Default constructor for ExpireAllUsersRequest class 
        /// </summary>
        public ExpireAllUsersRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the request
        /// </summary>
        /// <param name="loginToken">The unique identifier for the specific client. Should be sent at the success of the BijLoginAppService.LoginWithSimpleCredential method, initializes the "LoginToken" property</param>
        public ExpireAllUsersRequest(string loginToken)
        {
            // The token is stored unchecked. It decides whose session requests the expiry, and
            // nothing here validates it.
            LoginToken = loginToken;
        }

        /// <summary>
        /// Gets or sets the unique identifier for the specific client
        /// </summary>
        public string LoginToken { get; set; }
    }
}
