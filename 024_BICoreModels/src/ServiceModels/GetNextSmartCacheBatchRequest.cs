/*
 * Carries one request token for fetching the next smart-cache batch.
 */
namespace BICoreModels.ServiceModels
{
    public class GetNextSmartCacheBatchRequest
    {
        public string _requestToken;
        /// <summary>
        /// Reads and writes the public field _requestToken, so a value set through either is seen
        /// through the other.
        /// </summary>
        public string RequestToken
        {
            get { return _requestToken; }
            set { _requestToken = value; }
        }

        public GetNextSmartCacheBatchRequest()
        { }
    }
}
