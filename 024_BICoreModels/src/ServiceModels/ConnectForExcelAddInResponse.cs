/*
 * Describes the result of an add-in login. It holds the user id and type, the access key, the
 * admin flag, email and culture, the login and license statuses, the update and eviction flags,
 * the license expiry flag with DaysLeft, and an overall Result.
 */
using Shared.Objects;

namespace BICoreModels.ServiceModels
{
    public class ConnectForExcelAddInResponse
    {
        public string UserId { get; set; }

        public UserType UserType { get; set; }

        public string AccessKey { get; set; }

        public bool IsAdmin { get; set; }

        public string UserEmail { get; set; }

        public string Culture { get; set; }

        public LoginErrorType LoginStatus { get; set; }

        public LicenseErrorType LicenseStatus { get; set; }

        public bool HasUpdateToDo { get; set; }

        public bool IsEvictionNeeded { get; set; }

        public bool LicenseWillExpire { get; set; }

        public int DaysLeft { get; set; }
      
        public bool Result { get; set; }

        public ConnectForExcelAddInResponse()
        {
        }
    }
}
