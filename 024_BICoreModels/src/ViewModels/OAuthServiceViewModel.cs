namespace BICoreModels.ViewModels
{
    /// <summary>
    /// OAuth 2.0 / OpenID Connect sign-in settings. The constructor fixes the service type; whether
    /// a client secret is held (encrypted) comes with the settings.
    /// </summary>
    public class OAuthServiceViewModel : BaseAuthServiceViewModel
    {
        public string ClientId { get; set; }
        //encrypted unless HasSecret is false
        public string ClientSecret { get; set; }
        public string DiscoveryEndpoint { get; set; }
        public string AuthorizationEndpoint { get; set; }
        public string TokenEndpoint { get; set; }
        public string UserInfoEndpoint { get; set; }
        public string Scope { get; set; }
        public string Prompt { get; set; }
        //claim type holding the user's unique identifier. ex: email
        public string UserIdentifier { get; set; }
        public bool ForceAuthentication { get; set; }
        //seconds, sent as max_age when ForceAuthentication is set
        public int ForceAuthenticationDelay { get; set; }
        public string ExcelAddinRedirectUri { get; set; }

        public OAuthServiceViewModel()
        {
            ServiceType = AuthenticationServiceType.OAuth2_0;
        }
    }
}
