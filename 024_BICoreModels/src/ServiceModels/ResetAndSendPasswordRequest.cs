
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request to reset a user's password and send the new one. The full constructor takes six
    /// values in a fixed order.
    /// </summary>
    public class ResetAndSendPasswordRequest
    {
        #region Constructors (2)

        /// <summary>
        /// Lets an instance be created empty and filled through the setters. The flag then stays
        /// false and the strings stay null.
        /// </summary>
        public ResetAndSendPasswordRequest()
        {
        }

        /// <summary>
        /// userEmail comes before userName, and both are strings, so swapping them still compiles.
        /// Check the argument order at each call.
        /// </summary>
        public ResetAndSendPasswordRequest(string loginToken, string centralPointPath, string userEmail, string userName, string url, bool isSageMode)
        {
            LoginToken = loginToken;
            CentralPointPath = centralPointPath;
            UserEmail = userEmail;
            UserName = userName;
            Url = url;
            IsSageMode = isSageMode;
        }

        #endregion Constructors

        #region Properties (6)

        /// <summary>
        /// Gets or sets the central point path.
        /// </summary>
        /// <value>
        /// The central point path.
        /// </value>
        public string CentralPointPath { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether this instance is sage mode.
        /// </summary>
        /// <value>
        ///   <c>true</c> if this instance is sage mode; otherwise, <c>false</c>.
        /// </value>
        public bool IsSageMode { get; set; }

        /// <summary>
        /// Gets or sets the login token.
        /// </summary>
        /// <value>
        /// The login token.
        /// </value>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the URL.
        /// </summary>
        /// <value>
        /// The URL.
        /// </value>
        public string Url { get; set; }

        /// <summary>
        /// Gets or sets the name of the user.
        /// </summary>
        /// <value>
        /// The name of the user.
        /// </value>
        public string UserName { get; set; }

        /// <summary>
        /// Gets or sets the user email.
        /// </summary>
        /// <value>
        /// The user email.
        /// </value>
        public string UserEmail { get; set; }

        #endregion Properties
    }
}
