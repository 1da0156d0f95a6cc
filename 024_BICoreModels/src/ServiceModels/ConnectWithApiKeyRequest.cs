/*
 * Carries an ApiKey string in place of user and password fields, alongside CpPath, product id,
 * IsSageMode, url and host name.
 */
namespace BICoreModels.ServiceModels
{
    public class ConnectWithApiKeyRequest
    {
        public ConnectWithApiKeyRequest()
        { 
        
        }

        /// <summary>
        /// Copies the six arguments one to one into the matching properties.
        /// </summary>
        public ConnectWithApiKeyRequest(string cpPath, string apiKey, string productId, bool isSageMode, string url, string hostName)
        {
            CpPath = cpPath;
            ApiKey = apiKey;
            ProductId = productId;
            IsSageMode = isSageMode;
            Url = url;
            HostName = hostName;
        }

        public string CpPath { get; set; }

        public string ApiKey { get; set; }

        public string ProductId { get; set; }

        public bool IsSageMode { get; set; }

        public string Url { get; set; }

        public string HostName { get; set; }
    }
}
