using Auth.Models.Enums;

using IdentityModel.Client;

namespace Auth.Models;

/// <summary>
/// The provider's answer to a token request (authorization code or refresh token grant), or the
/// error met while handling it. The fields are the provider response fields.
/// </summary>
public class AuthResponse : AuthResponseParameters
{
    /// <summary>
    /// Protocol, HTTP and exception failures all come through in Error, so no token is set then.
    /// </summary>
    public static AuthResponse FromTokenResponse(TokenResponse tokenResponse)
    {
        return new AuthResponse()
        {
            AccessToken = tokenResponse.AccessToken,
            IdToken = tokenResponse.IdentityToken,
            TokenType = tokenResponse.TokenType,
            RefreshToken = tokenResponse.RefreshToken,
            Error = tokenResponse.Error,
            ErrorDescription = tokenResponse.ErrorDescription,
        };
    }

    public static AuthResponse FromError(string error, string errorDescription)
    {
        return new AuthResponse() { Error = error, ErrorDescription = errorDescription };
    }

    /// <summary>
    /// Google answers a refresh token grant without a new refresh token, so the one sent stays in
    /// use; other providers (Azure rotates it) keep the one they issued.
    /// </summary>
    public void UpdateRefreshTokenByProvider(ProviderType providerType, string refreshToken)
    {
        if (providerType == ProviderType.Google && string.IsNullOrEmpty(Error) && string.IsNullOrEmpty(RefreshToken))
        {
            RefreshToken = refreshToken;
        }
    }
}
