/*
 * Tracks one user session as an aggregate root: user, product, last call time, impersonation,
 * login flags, context and a token. Token and HashedLoginToken are coupled through two private
 * fields, so setting either one clears the other, and the hash is computed lazily from the token.
 */
namespace ORMModels.DomainModels
{
    public class ConcurrentUser : BICoreModels.DomainModel.IAggregateRoot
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
        public System.DateTime LastCall { get; set; }

        public string ProductId { get; set; }

        public string ImpersonatedBy { get; set; }

        public bool IsLoginPending { get; set; }

        public string RememberMe { get; set; }

        public BICoreModels.DomainModels.UserContextProperties Context { get; set; }

        public string HashedLoginToken
        {
            get
            {
                // Order matters here. A hash that was assigned or cached earlier wins. Otherwise a
                // null or empty token gives null, and only a real token is hashed through
                // CRC32.GetCrc32Hash and cached.
                if (_hashedLoginToken != null)
                {
                    return _hashedLoginToken;
                }
                else if (string.IsNullOrEmpty(Token))
                {
                    return null;
                }
                _hashedLoginToken = CRC32Hashing.CRC32.GetCrc32Hash(Token);
                return _hashedLoginToken;
            }
            set
            {
                // Clearing the token keeps the pair consistent, so the stored hash is not paired
                // with a token it did not come from.
                _token = null;
                _hashedLoginToken = value;
            }
        }

        public ConcurrentUser(string userId, string token, System.DateTime lastCall, string productId)
            : this(token)
        {
            this.UserId = userId;
            LastCall = lastCall;
            ProductId = productId;
        }

        public ConcurrentUser(string token)
        {
            Token = token;
        }

        public ConcurrentUser()
        {
        }
    }
}
