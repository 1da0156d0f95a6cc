/*
 * Returns the outcome of a token-based connect: the result flag, access key, the central point as
 * Entity, admin flag, culture, the login, license-agreement and license statuses, HardwareKey,
 * license, user entity, trace event and RememberMeToken. Only the empty constructor exists, so
 * each field is set after creation.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using Shared.Objects;
using Shared.Objects.Enums.License;

namespace BICoreModels.ServiceModels
{
    public class ConnectWithTokenResponse
    {
        public ConnectWithTokenResponse()
        {
        }

        public bool ConnectWithTokenResult { get; set; }

        public string AccessKey { get; set; }

        public ICentralPoint Entity { get; set; }

        public bool IsAdmin { get; set; }

        public string Culture { get; set; } //codice della lingua

        public LoginErrorType LoginStatus { get; set; }

        public LicenseAgreementSignatureType LicenseAgreementSignatureStatus { get; set; }

        public LicenseErrorType LicenseStatus { get; set; }

        public string HardwareKey { get; set; }

        public DrataliaLicense License { get; set; }    

        public UserEntity UserEntity { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        public string RememberMeToken { get; set; }
    }
}
