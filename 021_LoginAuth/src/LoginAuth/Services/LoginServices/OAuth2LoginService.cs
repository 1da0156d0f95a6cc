/*
 * Runs an OAuth 2.0 authorization code login through the system browser. LoginAsync builds request
 * parameters from the provider config, starts the AuthListener on the configured redirect URI,
 * opens the authorization URL, and waits for the browser to return with a code. The code is
 * exchanged for an access token and an ID token. Claims from the ID token and from the user info
 * endpoint are then merged, and the value of the configured identifier claim is returned. The
 * browser gets the completion page on success and on any failure after the callback has arrived.
 * The listener lives as long as this service and is released by Dispose.
 */
using System;
using System.Diagnostics;
using System.Linq;
using System.Net;
using System.Threading;
using System.Threading.Tasks;
using Auth.Models;
using Auth.Models.Enums;
using Auth.Models.Flow.RequestParameters;
using Auth.Services;
using Auth.Services.OAuth;
using BICoreModels.ViewModels;
using LoginAuth.Exceptions;
using LoginAuth.Models;
using LoginAuth.Helpers;
using Microsoft.Extensions.Logging;
using Dratalia.SharedResources;


namespace LoginAuth.Services.LoginServices
{
    public class OAuth2LoginService : IAuthLoginService, IDisposable
    {
        private bool disposedValue;

        /// <summary>
        /// Created in the constructor and disposed with the service. One service instance handles
        /// one login.
        /// </summary>
        private AuthListener _authListener;

        public OAuth2LoginService(string providerId, string cpPath) 
        {
            _authListener = new AuthListener(providerId, cpPath);
        }

        public async Task<ExternalLoginResult> LoginAsync(BaseAuthServiceViewModel baseProviderConfig, string cpPath, CancellationToken ct) 
        {
            // Declared outside the try block so the catch block can tell whether the browser has
            // already called back.
            HttpListenerContext authListenerContext = null;
            try
            {
                ct.ThrowIfCancellationRequested();
                if (baseProviderConfig == null)
                {
                    throw new ArgumentNullException(nameof(baseProviderConfig));
                }
                if (cpPath == null)
                {
                    throw new ArgumentNullException(nameof(cpPath));
                }
                OAuthRequestParameters authRequestParams = GetAuthRequestParameters(baseProviderConfig, cpPath);
                // Completes only when the redirect request reaches the listener, or throws when ct
                // is cancelled.
                authListenerContext = await RedirectToAuthProvider(authRequestParams, ct);
                // The code is read from the query string because GetAuthRequestParameters sets the
                // response mode to "query". If the parameter is missing, Get returns null and null
                // is passed on to the token exchange.
                AuthResponse requestResponse = await GetAccessToken(authRequestParams, authListenerContext.Request.QueryString.Get("code"), ct).ConfigureAwait(false);
                string loginUserIdentifier = await GetUserIdentifier(authRequestParams, requestResponse, ct).ConfigureAwait(false);
                // The page is sent only after the identifier is resolved, so an earlier failure
                // reaches the catch block, which still answers the browser.
                AuthListener.SendResponseToBrowser(authListenerContext);

                return new ExternalLoginResult
                {
                    IsSuccessfulLogin = true,
                    CentralPointPath = cpPath,
                    LoginUserIdentifier = loginUserIdentifier,
                    ServiceId = baseProviderConfig.Id
                };
            }
            catch (Exception)
            {

                if (authListenerContext != null)
                {
                    // If we have the login request that means it came from the browser and must write something to browser to avoid stuck in safari
                    AuthListener.SendResponseToBrowser(authListenerContext);
                }

                // The original exception is rethrown after the browser has been answered.
                // AuthManager turns it into a failed result.
                throw;
            }
        }

        public void LoginWithRefreshToken()
        {
            throw new NotImplementedException();
        }

        private async Task<HttpListenerContext> RedirectToAuthProvider(OAuthRequestParameters authRequestParameters, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            // The URL is built from an authorization code flow that carries the request
            // parameters, including the client id, scope and redirect URI.
            string authorizationUrl = AuthorizationService.GetAuthorizationEndpointRequestUrl(
                new AuthFlow { RequestType = RequestTypes.AuthorizationCode }.AddRequest(authRequestParameters)
            );
            if (string.IsNullOrWhiteSpace(authorizationUrl))
            {
                throw new LoginException(SharedResourceManager.GetString("STR_AUTHORIZATION_URL_EMPTY"));
            }
            // A malformed or relative URL is rejected before the listener starts or the browser
            // opens.
            if (!Uri.IsWellFormedUriString(authorizationUrl, UriKind.Absolute))
            {
                throw new LoginException(SharedResourceManager.GetString("STR_INCORRECT_AUTHORIZATION_URL"));
            }
            LogHelpers.LogInformation(authRequestParameters.ServiceId, authRequestParameters.CentralPointHash, "Redirecting to the oauth provider");

            // Listening starts before the browser is opened, so the redirect cannot arrive while
            // no prefix is registered.
            _authListener.ListenOnUrl(authRequestParameters.RedirectUri);
            BrowserHelper.OpenUrl(authorizationUrl);
            return await _authListener.GetContextAsync(ct);
        }

        private async Task<AuthResponse> GetAccessToken(OAuthRequestParameters authRequestParameters, string authorizationCode, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            LogHelpers.LogInformation(authRequestParameters.ServiceId, authRequestParameters.CentralPointHash, "Sending request to get the access token");

            // The changes below are made on the object returned by Clone, not on
            // authRequestParameters itself. That object still has the "query" response mode when
            // GetUserIdentifier reads it.
            var processedAuthRequestParameters = authRequestParameters.Clone();
            processedAuthRequestParameters.RequestType = RequestTypes.AuthorizationCode;
            processedAuthRequestParameters.ResponseMode = "form_post";
            processedAuthRequestParameters.AuthorizationCode = authorizationCode;
            var response = await AuthorizationService.HandleAuthorizationCodeResponseAsync(
                processedAuthRequestParameters,
                ct
            ).ConfigureAwait(false);
            // A response without an access token fails the login. Only the access token and the ID
            // token are kept.
            if (string.IsNullOrEmpty(response.AccessToken))
            {
                throw new LoginException(SharedResourceManager.GetString("STR_ACCESS_TOEKN_ERROR"));
            }
            return new AuthResponse { AccessToken = response.AccessToken, IdToken = response.IdToken };
        }

        private async Task<string> GetUserIdentifier(OAuthRequestParameters authRequestParameters, AuthResponse requestResponse, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            LogHelpers.LogInformation(authRequestParameters.ServiceId, authRequestParameters.CentralPointHash, "Sending request to get the user information");

            // The identifier is a claim type name from config, such as "email". A missing name
            // fails before the user info endpoint is called.
            var userIdentifier = authRequestParameters.UserIdentifier ?? throw new LoginException(SharedResourceManager.GetString("STR_MISSING_USER_IDENTIFIER"));
            var userEmailClaims = await UserInfoService
                .GetUserInfoAsync(authRequestParameters.UserInfosEndpoint, requestResponse.AccessToken, ct).ConfigureAwait(false);
            var claimsFromToken = TokenClaimService.DecodeJwtToken(requestResponse.IdToken);
            // ID token claims and user info claims are merged. The first claim whose type equals
            // the configured name wins. For example, with "email" configured and claims sub="123"
            // and email="user-value", the result is "user-value".
            var allClaims = TokenClaimService.MergeClaims(claimsFromToken, userEmailClaims);
            // The null-conditional operator lets a null merge result fall through to the empty
            // check below.
            var userIdentifierValueClaim = allClaims?
                    .Where(c => c.Type == userIdentifier)
                    .Select(c => c.Value)
                    .FirstOrDefault();
            if (string.IsNullOrEmpty(userIdentifierValueClaim))
            {
                throw new LoginException(SharedResourceManager.GetString("STR_CANNOT_FIND_IDENTIFIER_CLAIM"));
            }

            return userIdentifierValueClaim;
        }

        private OAuthRequestParameters GetAuthRequestParameters(BaseAuthServiceViewModel baseProviderConfig, string cpPath)
        { 
            // A config that is not an OAuthServiceViewModel is rejected here. AuthManager normally
            // pairs this service only with OAuth 2.0 configs.
            var providerConfig = baseProviderConfig as OAuthServiceViewModel ?? throw new ArgumentException("Oauth Login expects model of type OAuthServiceViewModel");
            OAuthRequestParameters authRequestParameters = OAuthRequestParameters.FromIdentityDefault(new IdentityService { 
                AuthorizationEndpoint = providerConfig.AuthorizationEndpoint,
                ClientId = providerConfig.ClientId,
                ClientSecret = providerConfig.ClientSecret,
                Name = providerConfig.Description,
                DiscoveryEndpoint = providerConfig.DiscoveryEndpoint,
                Id = providerConfig.Id,
                RedirectUri = providerConfig.ExcelAddinRedirectUri,
                UserIdentifier = providerConfig.UserIdentifier,
                UserInfosEndpoint = providerConfig.UserInfoEndpoint,
                Scope = providerConfig.Scope,
                TokenEndpoint = providerConfig.TokenEndpoint,
                Prompt = providerConfig.Prompt,
                MaxAgeEnabled = providerConfig.ForceAuthentication,
                MaxAgeDelay = providerConfig.ForceAuthenticationDelay
            });
            // Despite the property name, the cpPath value itself is stored. It is used as the
            // second argument of the log calls.
            authRequestParameters.CentralPointHash = cpPath ?? throw new ArgumentNullException(nameof(cpPath));
            authRequestParameters.ServiceId = providerConfig.Id;
            // The "query" mode makes the provider return the code in the redirect URL, where
            // LoginAsync reads it.
            authRequestParameters.ResponseMode = "query";
            
            return authRequestParameters;
        }

        #region Dispose
        // This code added to correctly implement the disposable pattern.
        protected virtual void Dispose(bool disposing)
        {
            // The listener is only disposed when disposing is true. The field is always nulled and
            // the flag set, so a second call does nothing.
            if (!disposedValue)
            {
                if (disposing)
                {
                    _authListener.Dispose();
                }
                _authListener = null;
                disposedValue = true;
            }
        }

        public void Dispose()
        {
            Dispose(true);
            System.GC.SuppressFinalize(this);
        }
        #endregion
    }
}
