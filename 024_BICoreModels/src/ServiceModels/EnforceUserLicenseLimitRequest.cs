/*
 * Sends a license entity as LicenseInfo together with a login token, through the two-argument
 * constructor or through setters on an empty instance.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class EnforceUserLicenseLimitRequest
    {
        public EnforceUserLicenseLimitRequest()
        { 
        
        }

        public EnforceUserLicenseLimitRequest(string loginToken, DrataliaLicense licenseInfo)
        {
            LoginToken = loginToken;
            LicenseInfo = licenseInfo;
        }

        public string LoginToken { get; set; }

        public DrataliaLicense LicenseInfo { get; set; }
    }
}
