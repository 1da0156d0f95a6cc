/*
 * Holds the full set of login inputs for a token-based connect: location and credentials, product
 * and IsSageMode, url and host, version and language, an optional add-in Version, and the update,
 * init-only, remember-me and license-agreement flags. Callers either set properties on an empty
 * instance or pass everything to the long constructor. The two paths differ in InitOnly: the
 * property initializer sets it to true, and the constructor overwrites it.
 */
using BICoreModels.BusinessEntities;
using System;

namespace BICoreModels.ServiceModels
{
    public class ConnectWithTokenRequest
    {
        public string CpPath { get; set; }

        public string Domain { get; set; }

        public string User { get; set; }

        public string Password { get; set; }

        public string ProductId { get; set; }

        public bool IsSageMode { get; set; }

        public string Url { get; set; }

        public bool HasUpdateToDo { get; set; }

        /// <summary>
        /// A fresh empty instance has this set to true. The constructor replaces it with its
        /// initOnly argument, so passing initOnly false ends with false.
        /// </summary>
        public bool InitOnly { get; set; } = true;

        public string HostName { get; set; }

        public string VersionNumber { get; set; }

        public string LanguageCode { get; set; }

        /// <summary>
        /// Holds a System.Version, and is null when the constructor's optional argument is omitted.
        /// </summary>
        public Version ExcelAddinVersion { get; set; }

        public bool SignLicenseAgreement { get; set; }

        public bool RememberMe { get; set; }

        /// <summary>
        /// No constructor argument sets this property, so it stays null unless it is assigned
        /// afterwards.
        /// </summary>
        public string ReplacedHashedLoginToken { get; set; }

        public ConnectWithTokenRequest()
        { 
        
        }

        public ConnectWithTokenRequest(string cpPath, 
                                       string domain,
                                       string user, 
                                       string password,
                                       string productId,
                                       bool isSageMode,
                                       string url,
                                       bool hasUpdateToDo,
                                       bool initOnly,
                                       string hostName,
                                       string versionNumber,
                                       string languageCode,
                                       bool rememberMe,
                                       Version excelAddinVersion = null,
                                       bool signLicenseAgreement = false)
        {
            CpPath = cpPath; 
            Domain = domain;
            User = user;
            Password = password;
            ProductId = productId;
            IsSageMode = isSageMode;
            Url = url;
            HasUpdateToDo = hasUpdateToDo;
            InitOnly = initOnly;
            HostName = hostName;
            VersionNumber = versionNumber;
            LanguageCode = languageCode;
            RememberMe = rememberMe;
            ExcelAddinVersion = excelAddinVersion;
            SignLicenseAgreement = signLicenseAgreement;
        }
    }
}
