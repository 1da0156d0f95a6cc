/*
 * Carries a login token, a user name, and both the old and the new password as plain strings.
 */
namespace BICoreModels.ServiceModels
{
    public class ChangePasswordRequest
    {
        public ChangePasswordRequest()
        { 
        
        }

        /// <summary>
        /// The old password comes before the new one. Both are strings, so swapping them still
        /// compiles.
        /// </summary>
        public ChangePasswordRequest(string loginToken, string userName, string oldPassword, string newPassword)
        {
            LoginToken = loginToken;
            UserName = userName;
            OldPassword = oldPassword;
            NewPassword = newPassword;
        }

        public string LoginToken { get; set; }
        
        public string UserName { get; set; }
        
        public string OldPassword { get; set; }
        
        public string NewPassword { get; set; }
    }
}
