/*
 * Returns the outcome of a login: the result flag, access key, user entity, license, central
 * point, admin flag and culture, the login, license-agreement and license statuses, an update flag
 * and a RememberMeToken. Only the empty constructor exists, so every field is set afterwards, and
 * enum fields start at their zero value.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using Shared.Objects;
using Shared.Objects.Enums.License;

namespace BICoreModels.ServiceModels
{
    public class ConnectResponse
    {
        public ConnectResponse()
        {
        }

        public bool ConnectResult { get; set; }

        public string AccessKey { get; set; }

        public UserEntity UserEntity { get; set; }

        public DrataliaLicense License { get; set; }

        public ICentralPoint CentralPoint { get; set; }

        public bool IsAdmin { get; set; }

        public string Culture { get; set; } //codice della lingua

        public LoginErrorType LoginStatus { get; set; }

        public LicenseAgreementSignatureType LicenseAgreementSignatureStatus { get; set; }

        public LicenseErrorType LicenseStatus { get; set; }

        public bool HasUpdateToDo { get; set; }

        public string RememberMeToken { get; set; }
    }
}
