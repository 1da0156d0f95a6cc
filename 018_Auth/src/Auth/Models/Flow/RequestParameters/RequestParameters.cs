/*
 * Base for the protocol-specific parameters. FromIdentityDefault picks the builder by ServiceType
 * and returns null for NONE or any other value.
 */
using Auth.Models.Enums;

namespace Auth.Models.Flow.RequestParameters;

public class RequestParameters : DrataliaParameters
{
    public static RequestParameters FromIdentityDefault(IdentityService identityService) => identityService.ServiceType switch
    {
        ServiceType.OAUTH2 => OAuthRequestParameters.FromIdentityDefault(identityService),
        ServiceType.SAML2 => Saml2RequestParameters.FromIdentityDefault(identityService),
        _ => null
    };
}
