/*
 * Packs the login token, the InitOnly flag and a version number for a product-usage check.
 */
namespace BICoreModels.ServiceModels
{
    public class CanIUseTheProductRequest
    {
        public CanIUseTheProductRequest()
        {

        }

        /// <summary>
        /// When versionNumber is omitted, VersionNumber holds an empty string rather than null.
        /// </summary>
        public CanIUseTheProductRequest(string loginToken, bool initOnly, string versionNumber = "")
        {
            LoginToken = loginToken;
            InitOnly = initOnly;
            VersionNumber = versionNumber;
        }

        public string LoginToken { get; set; }

        public bool InitOnly { get; set; }

        public string VersionNumber { get; set; }
    }
}
