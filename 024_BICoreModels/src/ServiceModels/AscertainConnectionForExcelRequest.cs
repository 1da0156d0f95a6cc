namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request payload to ascertain the connection for Excel
    /// </summary>
    public class AscertainConnectionForExcelRequest
    {
        /// <summary>
        /// Request Constructor
        /// </summary>
        public AscertainConnectionForExcelRequest()
        {
        }

        /// <summary>
        /// Request Constructor
        /// </summary>
        public AscertainConnectionForExcelRequest(string loginToken)
        {
            // Only the login token is sent.
            LoginToken = loginToken;
        }

        /// <summary>
        /// The user's login token
        /// </summary>
        public string LoginToken { get; set; }
    }
}
