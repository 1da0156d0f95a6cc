/*
 * Asks whether a user must be evicted, giving user id, product code, path, a replaced hashed login
 * token and a login-admission flag, which is false by default.
 */
namespace BICoreModels.ServiceModels
{
    public class IsEvictionNeededForUserRequest
    {
        public string LoginToken { get; set; }

        public string UserId { get; set; }

        public string ProductCode { get; set; }

        public string CPPath { get; set; }

        public string ReplacedHashedLoginToken { get; set; }

        public bool IsLoginAdmission { get; set; }
    }
}
