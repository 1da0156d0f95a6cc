/*
 * Logout request: the session token and a flag.
 */
namespace BICoreModels.ServiceModels
{
    public class LogoutRequest
    {
        public LogoutRequest()
        { }

        public string LoginToken { get; set; }

        /// <summary>
        /// When true, the remember-me state is asked to survive the logout.
        /// </summary>
        public bool PreserveRememberMe { get; set; }
    }
}
