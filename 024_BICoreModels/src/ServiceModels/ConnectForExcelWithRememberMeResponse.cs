/*
 * Returns the outcome of a remember-me sign-in. It holds the license, login and user-type
 * statuses, the access key, culture and email, and a RememberMeToken string. DaysLeft and the flag
 * fields stay at zero and false until they are set.
 */
using Shared.Objects;

namespace BICoreModels.ServiceModels
{
    public class ConnectForExcelWithRememberMeResponse
    {
        public ConnectForExcelWithRememberMeResponse()
        {
        }

        public bool Result { get; set; }

        public bool IsEvictionNeeded { get; set; }

        public int DaysLeft { get; set; }

        public bool LicenseWillExpire { get; set; }

        public string AccessKey { get; set; }

        public bool IsAdmin { get; set; }

        public bool HasUpdateToDo { get; set; }

        public string Culture { get; set; }

        public string UserEmail { get; set; }

        public LicenseErrorType LicenseStatus { get; set; }

        public LoginErrorType LoginStatus { get; set; }

        public UserType UserType { get; set; }

        public string RememberMeToken { get; set; }
    }
}
