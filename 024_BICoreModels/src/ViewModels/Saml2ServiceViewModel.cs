/*
 * SAML2 service settings on top of the base auth fields: issuer details, sign-on and logout
 * destinations, certificate, user identifier and redirect endpoints.
 */
namespace BICoreModels.ViewModels
{
    public class Saml2ServiceViewModel : BaseAuthServiceViewModel
    {
        public string Issuer { get; set; }
        public string AllowedIssuer { get; set; }
        public string SingleSignOnDestination { get; set; }
        public string SingleLogoutDestination { get; set; }
        //base64 encoded certificate for validating IDP-initiated Saml requests. 
        public string Certificate { get; set; }
        public string CertificateFileName { get; set; }
        //user unique identifier type. ex: Email
        public string UserIdentifier { get; set; }
        public bool ForceAuthentication { get; set; }
        public string WebRedirectUri { get; set; }
        public string ExcelAddinRedirectUri { get; set; }
        public string DiscoveryEndpoint { get; set; }


        /// <summary>
        /// Fixes the type to SAML2 and marks it as having no secret. AllowRememberMe keeps its base
        /// default of true.
        /// </summary>
        public Saml2ServiceViewModel()
        {
            HasSecret = false;
            ServiceType = AuthenticationServiceType.SAML2;
        }
    }
}
