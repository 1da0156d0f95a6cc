/*
 * Holds the login fields for a remember-me sign-in, including RememberMe, Language and
 * SignLicenseAgreement. There is only an empty constructor, so each value is set through its
 * property, and any value left unset keeps its default.
 */
namespace BICoreModels.ServiceModels
{
    public class ConnectForExcelWithRememberMeRequest
    {
        public ConnectForExcelWithRememberMeRequest()
        {
        }

        public string CpPath { get; set; }

        public string Domain { get; set; }

        public string User { get; set; }

        public string Password { get; set; }

        public string ProductId { get; set; }

        public bool IsSageMode { get; set; }

        public string HostName { get; set; }

        public bool RememberMe { get; set; }

        public string Language { get; set; }

        public bool SignLicenseAgreement { get; set; }
    }
}
