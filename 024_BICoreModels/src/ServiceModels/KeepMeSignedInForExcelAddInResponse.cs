/*
 * Result of renewing an add-in sign-in: keys and tokens, the user, admin flag, culture, login and
 * license status, client address, hardware key and a trace event. It has no constructors, so each
 * field is set one at a time.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    using Shared.Objects;

    public class KeepMeSignedInForExcelAddInResponse
    {
        public string AccessKey { get; set; }

        public string RememberMeToken { get; set; }

        public UserEntity UserEntity { get; set; }

        public ICentralPointForExcelAddIn CentralPointForExcelAddIn { get; set; }

        public bool IsAdmin { get; set; }

        public string Culture { get; set; }

        /// <summary>
        /// LoginErrorType and LicenseErrorType come from the Shared.Objects using, placed inside
        /// the namespace.
        /// </summary>
        public LoginErrorType LoginStatus { get; set; }

        public LicenseErrorType LicenseStatus { get; set; }

        public string IpAddress { get; set; }

        public string HardwareKey { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        public bool Result { get; set; }
    }
}
