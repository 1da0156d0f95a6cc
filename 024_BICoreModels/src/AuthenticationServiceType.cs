namespace BICoreModels
{
    /// <summary>
    /// The single sign-on protocol of an authentication service.
    /// </summary>
    public enum AuthenticationServiceType
    {
        OAuth2_0,
        SAML2
    }
}
