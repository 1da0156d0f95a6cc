/*
 * Whether a request uses an authorization code or a refresh token.
 */
namespace Auth.Models.Enums;

public enum RequestTypes
{
    AuthorizationCode,
    RefreshToken
}
