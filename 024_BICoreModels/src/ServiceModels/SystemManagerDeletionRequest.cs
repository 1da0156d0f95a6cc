/*
 * Carries a login token and the UserId for a system manager deletion call; both are strings, so
 * the compiler does not check their order.
 */
namespace BICoreModels.ServiceModels
{
    public class SystemManagerDeletionRequest
    {
        #region Constructors (2)

        public SystemManagerDeletionRequest()
        {
        }

        public SystemManagerDeletionRequest(string loginToken, string userId)
        {
            LoginToken = loginToken;
            UserId = userId;
        }

        #endregion Constructors

        #region Properties (2)

        public string LoginToken { get; set; }

        public string UserId { get; set; }

        #endregion Properties
    }
}
