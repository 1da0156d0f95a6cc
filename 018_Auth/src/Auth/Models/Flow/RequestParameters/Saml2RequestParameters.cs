/*
 * Mirrors an IdentityService's SAML2 settings. FromIdentityDefault copies the issuer,
 * destinations, certificate and flags in. TodentityDefault copies the same fields back out into a
 * new IdentityService. Clone duplicates them together with the inherited context fields. None of
 * the three carries ExtraParams.
 */
using IdentityModel.Client;

namespace Auth.Models.Flow.RequestParameters;

public class Saml2RequestParameters : RequestParameters
{
    //SAML2 parameter
    public string AllowedIssuer { get; set; }
    /// <summary>
    /// FromIdentityDefault replaces this default with the service's value, even null.
    /// </summary>
    public string UserIdentifier { get; set; } = "email";
    public Parameters ExtraParams { get; set; } = new();


    //Saml2 Parameters
    public string Issuer { get; set; }
    public string WebRedirectUri { get; set; }
    public string SingleSignOnDestination { get; set; }
    public string SingleLogoutDestination { get; set; }
    public string Certificate { get; set; }
    public bool ForceAuthentication { get; set; }


    public static Saml2RequestParameters FromIdentityDefault(IdentityService identityService)
    {
        // Only the service itself is checked; null SAML fields are copied as they are.
        Guard.GuardNotNull(identityService, "An identity model has to be defined to create a AuthRequestParameters.");
        return new Saml2RequestParameters()
        {
            AllowedIssuer = identityService.AllowedIssuer,
            WebRedirectUri = identityService.WebRedirectUri,
            SingleSignOnDestination = identityService.SingleSignOnDestination,
            SingleLogoutDestination = identityService.SingleLogoutDestination,
            Certificate = identityService.Certificate,
            UserIdentifier = identityService.UserIdentifier,
            ForceAuthentication = identityService.ForceAuthentication,
            Issuer = identityService.Issuer,
        };
    }

    /// <summary>
    /// The result comes from the parameterless constructor, so it gets a new Id, ServiceType
    /// OAUTH2, and no endpoints or client credentials.
    /// </summary>
    public IdentityService TodentityDefault()
    {
        return new IdentityService()
        {
            AllowedIssuer = AllowedIssuer,
            WebRedirectUri = WebRedirectUri,
            SingleSignOnDestination = SingleSignOnDestination,
            SingleLogoutDestination = SingleLogoutDestination,
            Certificate = Certificate,
            UserIdentifier = UserIdentifier,
            ForceAuthentication = ForceAuthentication,
            Issuer = Issuer,
        };
    }

    /// <summary>
    /// Copies every SAML and context field, while ExtraParams starts as a new empty list rather
    /// than being shared.
    /// </summary>
    public Saml2RequestParameters Clone()
    {
        return new Saml2RequestParameters()
        {
            //Saml properties
            AllowedIssuer = AllowedIssuer,
            WebRedirectUri = WebRedirectUri,
            Issuer = Issuer,
            SingleSignOnDestination = SingleSignOnDestination,
            SingleLogoutDestination = SingleLogoutDestination,
            Certificate = Certificate,
            UserIdentifier = UserIdentifier,
            ForceAuthentication = ForceAuthentication,
            CentralPointHash = CentralPointHash,
            CentralPointPath = CentralPointPath,
            ReturnUrl = ReturnUrl,
            Lang = Lang,
            ServiceId = ServiceId,
            IsIframe = IsIframe,
            SignalRId = SignalRId,
            AllowRememberMe = AllowRememberMe,
            ForceMobileMode = ForceMobileMode,
        };
    }
}
