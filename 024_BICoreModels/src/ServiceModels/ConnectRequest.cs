/*
 * Collects the credentials and context of a login call: CpPath, domain, user, password, product
 * id, IsSageMode, url, host name, version, language code, the license-agreement and remember-me
 * flags, and ReplacedHashedLoginToken. Instances come either from the empty constructor plus
 * setters or from the twelve-argument constructor.
 */
namespace BICoreModels.ServiceModels
{
    public class ConnectRequest
    {
        public string CpPath { get; set; }

        public string Domain { get; set; }

        public string User { get; set; }

        public string Password { get; set; }

        public string ProductId { get; set; }

        public bool IsSageMode { get; set; }

        public string Url { get; set; }

        public string HostName { get; set; }

        public string VersionNumber { get; set; }

        public string LanguageCode { get; set; }

        public bool SignLicenseAgreement { get; set; }

        public bool RememberMe { get; set; }

        /// <summary>
        /// No constructor argument sets this property, so it stays null unless it is assigned after
        /// construction.
        /// </summary>
        public string ReplacedHashedLoginToken { get; set; }

        public ConnectRequest()
        { 
        
        }

        /// <summary>
        /// signLicenseAgreement comes last and is optional, defaulting to false, while rememberMe
        /// is required. The body assigns every argument once and sets nothing else.
        /// </summary>
        public ConnectRequest(string cpPath, 
                              string domain,
                              string user, 
                              string password,
                              string productId,
                              bool isSageMode,
                              string url,
                              string hostName,
                              string versionNumber,
                              string languageCode,
                              bool rememberMe,
                              bool signLicenseAgreement = false)
        {
            CpPath = cpPath; 
            Domain = domain;
            User = user;
            Password = password;
            ProductId = productId;
            IsSageMode = isSageMode;
            Url = url;
            HostName = hostName;
            VersionNumber = versionNumber;
            LanguageCode = languageCode;
            SignLicenseAgreement = signLicenseAgreement;
            RememberMe = rememberMe;
        }
    }
}
