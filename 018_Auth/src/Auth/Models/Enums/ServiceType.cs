/*
 * Protocol of an identity service; NONE yields no request parameters.
 */
namespace Auth.Models.Enums;

public enum ServiceType
{
    NONE,
    OAUTH2,
    SAML2,
}
