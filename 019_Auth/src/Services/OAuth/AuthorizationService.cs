/*
 * Builds OAuth 2.0 authorization URLs and exchanges authorization codes and refresh tokens at a
 * token endpoint through IdentityModel's HttpClient extensions. Both token methods check
 * cancellation, guard their required values and reject a mismatched RequestType before any network
 * call. They then send through an HttpClient shared per host by HttpClientCacheProvider and wrap
 * the reply with AuthResponse.FromTokenResponse. The code exchange adds a max_age check on the id
 * token's auth_time and reports any failure of that check as an error response instead of
 * throwing.
 */
using System;
using System.IdentityModel.Tokens.Jwt;
using System.Linq;
using System.Net.Http;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;
using Auth.CacheProvider;
using Auth.Models;
using Auth.Models.Enums;
using Auth.Models.Exceptions;
using Auth.Models.Flow.RequestParameters;
using IdentityModel.Client;
using NodaTime;
using static Auth.Models.Guard;

namespace Auth.Services.OAuth
{
    /// <summary>
    /// Service to help interact with the OAuth 2 Authorization endpoint.
    /// </summary>
    public static class AuthorizationService
    {
        /// <summary>
        /// Gets the authorization endpoint request URL.
        /// </summary>
        /// <param name="request">The request.</param>
        /// <returns>The Uri for the request</returns>
        public static string GetAuthorizationEndpointRequestUrl(AuthRequest request)
        {
            // The guards run before any value is read. Only the endpoint, client id and redirect
            // uri are required; the other values are passed on as they are.
            GuardNotNull(request, "The request parameter can't be null.");

            var launcherRequestParameters = request.OAuthRequestParameters;

            GuardNotEmpty(launcherRequestParameters.AuthorizationEndpoint,
                          "The authorization endpoint must be specified for an authorization endpoint request.");
            GuardNotEmpty(launcherRequestParameters.ClientId,
                          "The client id must be specified for an authorization endpoint request.");
            GuardNotEmpty(launcherRequestParameters.RedirectUri,
                          "The redirect uri must be specified for an authorization endpoint request.");
            
            // This is called after the guards and before any value is read, so any change it makes
            // to the parameter object is what ends up in the URL.
            launcherRequestParameters.UpdateParamsForRefreshToken();
            
            var requestUrl = new RequestUrl(launcherRequestParameters.AuthorizationEndpoint);
            string clientId = launcherRequestParameters.ClientId;
            string responseType = launcherRequestParameters.ResponseType;
            string scope = launcherRequestParameters.Scope;
            string redirectUri = launcherRequestParameters.RedirectUri;
            string prompt = launcherRequestParameters.Prompt;
            string responseMode = launcherRequestParameters.ResponseMode;
            string nonce = request.Nonce;
            // The flow id is sent as the OAuth state parameter, and the request's nonce is sent as
            // nonce.
            string state = request.FlowId;
            string nonceArgument = nonce;
            string codeChallenge = launcherRequestParameters.CodeChallenge;
            string codeChallengeMethod = launcherRequestParameters.CodeChallengeMethod;
            int? maxAge = launcherRequestParameters.MaxAge;
            var extraParameters = launcherRequestParameters.ExtraParams;
            // Login hint, acr values, display, ui locales and id token hint are always passed as
            // null here.
            return requestUrl.CreateAuthorizeUrl(clientId, responseType, scope, redirectUri, state, nonceArgument, loginHint: null, acrValues: null,
                                               prompt, responseMode, codeChallenge, codeChallengeMethod, display: null, maxAge, uiLocales: null, idTokenHint: null, extra: extraParameters);
        }

        /// <summary>
        /// Asynchronously handles the Authorization Code.
        /// </summary>
        /// <param name="requestParameters">The request parameters.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The authorization response.</returns>
        public static async Task<AuthResponse> HandleAuthorizationCodeResponseAsync(OAuthRequestParameters requestParameters, CancellationToken cancellationToken = default)
        {
            // Cancellation is checked only here, before the guards. After that the token is only
            // handed to the HTTP call.
            cancellationToken.ThrowIfCancellationRequested();

            GuardNotEmpty(requestParameters.TokenEndpoint,
                          "The token endpoint must be specified for an OAuth 2.0 Authorization Code Grant.");
            GuardNotEmpty(requestParameters.ClientId,
                          "The client id must be specified for an OAuth 2.0 Authorization Code Grant.");
            GuardNotEmpty(requestParameters.ClientSecret,
                          "The client credentials must be specified for an OAuth 2.0 Authorization Code Grant.");
            GuardNotEmpty(requestParameters.AuthorizationCode,
                          "The authorization code must be specified for an OAuth 2.0 Authorization Code Grant.");

            // The request type must match this grant. Any other type throws ArgumentException
            // before a client is fetched.
            if (requestParameters.RequestType != RequestTypes.AuthorizationCode)
            {
                throw new ArgumentException(
                    $"Invalid request type for Authorization Code grant: {requestParameters.RequestType}"
                  , nameof(requestParameters));
            }

            // The client cache is keyed by the endpoint's host, so token calls to the same host
            // share one HttpClient. The cache disposes that client when it is evicted, which
            // happens one day after the client was first added.
            var httpClient = HttpClientCacheProvider.GetClient(requestParameters.TokenEndpoint);

            using (var authorizationCodeRequest = new AuthorizationCodeTokenRequest
            {
                Address = requestParameters.TokenEndpoint,
                ClientId = requestParameters.ClientId,
                ClientSecret = requestParameters.ClientSecret,
                Code = requestParameters.AuthorizationCode,
                RedirectUri = requestParameters.RedirectUri,
                CodeVerifier = requestParameters.CodeVerifier,
            })
            {
                // The using block disposes the request once the response has been wrapped. If
                // MaxAge is null, the wrapped response is returned as is, whether or not it holds
                // an error.
                var response = AuthResponse.FromTokenResponse(await httpClient.RequestAuthorizationCodeTokenAsync(authorizationCodeRequest, cancellationToken));

                // Handle MaxAge (auth_time cf. id_token)
                if (requestParameters.MaxAge == null) return response;

                // Everything in this try goes through one catch. That catch turns any exception,
                // the guard failures included, into an error AuthResponse.
                try
                {
                    // ReadJwtToken only decodes the token and does not check its signature.
                    // Clearing InboundClaimTypeMap keeps claim types exactly as written in the
                    // token, so the lookup for the raw auth_time name works. A null or malformed
                    // id token makes ReadJwtToken throw, and that also ends in the catch.
                    var jwth = new JwtSecurityTokenHandler();
                    jwth.InboundClaimTypeMap.Clear();
                    var claim = jwth.ReadJwtToken(response.IdToken).Claims.FirstOrDefault(x => x.Type == "auth_time");

                    GuardNotNull(claim, "The auth_time claim is missing from the id token.");
                    GuardNotEmpty(claim?.Value, "The auth_time claim is missing from the id token.");

                    // These lines compute the earliest acceptable auth time in Unix seconds: now
                    // minus MaxAge minus 60 seconds of tolerance. For example, if now is 1,000,000
                    // and MaxAge is 300, the limit is 999,640.
                    var utime = Instant.FromDateTimeUtc(DateTime.UtcNow);
                    var epoch = Instant.FromUtc(1970, 1, 1, 0, 0, 0);
                    var dur = utime.Minus(epoch);
                    var now = dur.Minus(Duration.FromSeconds(60 + requestParameters.MaxAge.Value));

                    // If parsing fails, authTime stays 0, which is below any current limit, so the
                    // check fails. In the example above, an auth_time of 999,700 passes and
                    // 999,600 throws.
                    _ = double.TryParse(claim?.Value, out double authTime);
                    if (authTime < now.TotalSeconds) throw new ValidateInFlowException("You need to re-login to the provider to validate the flow.");

                    return response;
                }
                catch (Exception e)
                {
                    // The exception message becomes the error description, so an auth_time that is
                    // too old surfaces as the re-login message.
                    return AuthResponse.FromError("Error handling the authorization code", e.Message);
                }
            }
        }

        /// <summary>
        /// Handles the refresh token grant
        /// </summary>
        /// <param name="requestParameters">The request parameters.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The authorization response.</returns>
        public static async Task<AuthResponse> HandleRefreshTokenRequestAsync(OAuthRequestParameters requestParameters, CancellationToken cancellationToken = default)
        {
            // The steps run in the same order as the code grant: cancellation check, guards,
            // request type check, then the shared per-host client.
            cancellationToken.ThrowIfCancellationRequested();

            GuardNotEmpty(requestParameters.TokenEndpoint,
                          "The token endpoint must be specified for an OAuth 2.0 Refresh Token Grant.");
            GuardNotEmpty(requestParameters.ClientId,
                          "The client id must be specified for an OAuth 2.0 Refresh Token Grant.");
            GuardNotEmpty(requestParameters.ClientSecret,
                          "The client credentials must be specified for an OAuth 2.0 Refresh Token Grant.");
            GuardNotEmpty(requestParameters.RefreshToken,
                          "The refresh token must be specified for an OAuth 2.0 Refresh Token Grant.");

            if (requestParameters.RequestType != RequestTypes.RefreshToken)
            {
                throw new ArgumentException(
                    $"Invalid request type for Refresh Token grant: {requestParameters.RequestType}"
                  , nameof(requestParameters));
            }
            var httpClient = HttpClientCacheProvider.GetClient(requestParameters.TokenEndpoint);
            using (var refreshTokenRequest = new RefreshTokenRequest
            {
                Address = requestParameters.TokenEndpoint,
                ClientId = requestParameters.ClientId,
                ClientSecret = requestParameters.ClientSecret,
                Scope = requestParameters.Scope,
                RefreshToken = requestParameters.RefreshToken                
            })
            {
                var response = AuthResponse.FromTokenResponse(await httpClient.RequestRefreshTokenAsync(refreshTokenRequest, cancellationToken));

                // Before the response is returned, it is passed to UpdateRefreshTokenByProvider
                // with the provider type and the refresh token that was sent.
                response.UpdateRefreshTokenByProvider(requestParameters.ProviderType, requestParameters.RefreshToken);
                return response;
            }
        }
    }
}
