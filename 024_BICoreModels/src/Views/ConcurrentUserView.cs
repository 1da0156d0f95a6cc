/*
 * Holds one logged-in session's user, token, last call time and context. Token and
 * HashedLoginToken reset each other's backing field: setting Token clears the cached hash, while
 * setting the hash directly clears Token, after which Token reads null.
 */
using CRC32Hashing;
using System;

namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold the user concurrently logged in
    /// </summary>
    public class ConcurrentUserView
    {
        private string _token;
        private string _hashedLoginToken;
        public string UserId { get; set; }
        public string Token
        {
            get
            {
                return _token;
            }
            set
            {
                _token = value;
                _hashedLoginToken = null;
            }
        }
        public DateTime LastCall { get; set; }
        public string ProductId { get; set; }
        public bool IsLoginPending { get; set; }
        public string RememberMe { get; set; }
        public DomainModels.UserContextProperties Context { get; set; }
        public string HashedLoginToken
        {
            get
            {
                if (_hashedLoginToken != null)
                {
                    return _hashedLoginToken;
                }
                if (string.IsNullOrEmpty(Token))
                {
                    return null;
                }

                // The hash is computed only on the first read and then cached; a null or empty
                // token returns null and caches nothing, so a later read tries again.
                _hashedLoginToken = CRC32.GetCrc32Hash(Token);

                return _hashedLoginToken;
            }
            set
            {
                _hashedLoginToken = value;
                _token = null;
            }
        }
    }
}
