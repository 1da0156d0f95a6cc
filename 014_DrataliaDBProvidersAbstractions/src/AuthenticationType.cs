/*
 * Enumerates authentication types, from none through OAuth variants, keys, tokens and Windows.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum AuthenticationType
{
    NoAuth,
    Basic,
    JWT,
    OAuth1,
    OAuth2,
    OAuthHeadless,
    APIKey,
    TokenBased,
    PersonalAccessToken,
    OAuthPKCE,
    KeyPair,
    Windows,
    OAuthClient
}
