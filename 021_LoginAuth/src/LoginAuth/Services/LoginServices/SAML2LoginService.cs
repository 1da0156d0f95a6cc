/*
 * Runs a SAML2 login through the system browser and the ITfoxtec SAML2 library. LoginAsync maps
 * the provider config to request parameters and builds a redirect-binding URL. It then starts the
 * AuthListener on the add-in callback URL, opens the browser, and waits for the identity
 * provider's response at that URL. The response body is parsed into a form collection, which a
 * POST binding reads and unbinds against a configuration built from the same parameters. The first
 * claim whose type ends with the configured identifier is returned. As in the OAuth flow, the
 * browser gets the completion page once a callback has arrived, whether or not processing
 * succeeds.
 */
using System;
using System.Collections.Specialized;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Security.Authentication;
using System.Threading;
using System.Threading.Tasks;
using BICoreModels.ViewModels;
using LoginAuth.Exceptions;
using LoginAuth.Models;
using SAML2ServiceHelper;
using ITfoxtec.Identity.Saml2;
using Auth.Models.Flow.RequestParameters;
using Auth.Models.Enums;
using Auth.Models;
using System.Web;
using LoginAuth.Helpers;
using ITfoxtec.Identity.Saml2.Http;
using ITfoxtec.Identity.Saml2.Schemas;
using Microsoft.Extensions.Logging;
using Dratalia.SharedResources;


namespace LoginAuth.Services.LoginServices
{
    public class SAML2LoginService : IAuthLoginService, IDisposable
    {
        private bool disposedValue;

        /// <summary>
        /// Owned by this service, created in the constructor, and disposed by Dispose.
        /// </summary>
        private AuthListener _authListener;

        public SAML2LoginService(string providerId, string cpPath) 
        {
            _authListener = new AuthListener(providerId, cpPath);
        }

        public async Task<ExternalLoginResult> LoginAsync(BaseAuthServiceViewModel baseProviderConfig, string cpPath, CancellationToken ct)
        {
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
                // A config of the wrong model type fails here with an ArgumentException, which
                // AuthManager reports with its generic message.
                var providerConfig = baseProviderConfig as Saml2ServiceViewModel ?? throw new ArgumentException("SAML2 Login expects model of type Saml2ServiceViewModel");
                Saml2RequestParameters authRequestParams = GetAuthRequestParameters(providerConfig, cpPath);
                // The callback URL is both embedded in the redirect binding and used as the
                // listener prefix, so the provider's response is sent to where the listener waits.
                authListenerContext = await RedirectToAuthProvider(authRequestParams, providerConfig.ExcelAddinRedirectUri, ct);
                // HttpMethod.ToString returns the method text, for example "POST", so this
                // compares it with the raw HttpMethod of the request. Only GET and POST continue.
                if (authListenerContext.Request.HttpMethod != HttpMethod.Post.ToString() && 
                    authListenerContext.Request.HttpMethod != HttpMethod.Get.ToString())
                {
                    LogHelpers.LogError(authRequestParams.ServiceId, authRequestParams.CentralPointPath, "GET or POST request expected but instead the browser sent request of type: $" + authListenerContext.Request.HttpMethod);
                    throw new LoginException(SharedResourceManager.GetString("STR_INCORRECT_REQUEST_TYPE"));
                }
                // This call is synchronous. It reads the request body and validates the SAML
                // response before the browser is answered.
                string loginUserIdentifier = GetUserIdentifier(authRequestParams, authListenerContext, ct);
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

                throw;
            }
        }

        public void LoginWithRefreshToken()
        {
            throw new NotImplementedException();
        }

        private async Task<HttpListenerContext> RedirectToAuthProvider(Saml2RequestParameters authRequestParameters, string addinCallbackUrl, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            // Checked first because the URL is needed both for the binding and for the listener
            // prefix.
            if(string.IsNullOrWhiteSpace(addinCallbackUrl))
            {
                throw new LoginException(SharedResourceManager.GetString("STR_EXCEL_ADDIN_CALLBACK_REQUIRED"));
            }
            // The redirect binding carries the encoded authentication request. Its absolute
            // location is the URL opened in the browser.
            string authorizationUrl = SAML2ServiceHelper.Saml2ServiceHelper.GetSaml2RedirectBinding(
                new AuthFlow { RequestType = RequestTypes.AuthorizationCode }.AddRequest(authRequestParameters),
                addinCallbackUrl
            ).RedirectLocation.AbsoluteUri;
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
            LogHelpers.LogInformation(authRequestParameters.ServiceId, authRequestParameters.CentralPointPath, "Redirecting to the SAML2 login provider");

            // Listening starts before the browser is opened, so the response cannot arrive while
            // no prefix is registered.
            _authListener.ListenOnUrl(addinCallbackUrl);
            BrowserHelper.OpenUrl(authorizationUrl);
            return await _authListener.GetContextAsync(ct);
        }

        private Saml2RequestParameters GetAuthRequestParameters(Saml2ServiceViewModel providerConfig, string cpPath)
        {

            Saml2RequestParameters authRequestParameters = Saml2RequestParameters.FromIdentityDefault(new IdentityService
            {
                Name = providerConfig.Description,
                Id = providerConfig.Id,
                AllowedIssuer = providerConfig.AllowedIssuer,
                SingleSignOnDestination = providerConfig.SingleSignOnDestination,
                SingleLogoutDestination = providerConfig.SingleLogoutDestination,
                Certificate = providerConfig.Certificate,
                UserIdentifier = providerConfig.UserIdentifier,
                ForceAuthentication = providerConfig.ForceAuthentication,
                Issuer = providerConfig.Issuer
            });
            // Besides being stored here, the cpPath value is copied into the result by LoginAsync
            // and used in the log calls.
            authRequestParameters.CentralPointPath = cpPath ?? throw new ArgumentNullException(nameof(cpPath));
            authRequestParameters.ServiceId = providerConfig.Id;
            
            return authRequestParameters;
        }

        private string GetUserIdentifier(Saml2RequestParameters authRequestParameters, HttpListenerContext authListenerContext, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            LogHelpers.LogInformation(authRequestParameters.ServiceId, authRequestParameters.CentralPointPath, "Processing SAML2 response");

            // The response configuration comes from TodentityDefault on the same parameters that
            // built the request, so the response is read against the same provider settings.
            var saml2Response = new Saml2AuthnResponse(SAML2ServiceHelper.Saml2ServiceHelper.GetSamlConfiguration(authRequestParameters.TodentityDefault()));
            var bindingBehavior = new Saml2PostBinding();

            var httpRequest = MapHttpRequest(authListenerContext, authRequestParameters.ServiceId, authRequestParameters.CentralPointPath);
            bindingBehavior.ReadSamlResponse(httpRequest, saml2Response);
            // The status is checked after reading and before Unbind. A non-success status throws
            // AuthenticationException, not LoginException, so AuthManager shows its generic
            // message.
            if (saml2Response.Status != Saml2StatusCodes.Success)
            {
                throw new AuthenticationException($"SAML Response status: {saml2Response.Status}");
            }

            // Unbind processes the response into saml2Response, and that fills the ClaimsIdentity
            // read below.
            bindingBehavior.Unbind(httpRequest, saml2Response);
            var userIdentifier = authRequestParameters.UserIdentifier ?? throw new LoginException(SharedResourceManager.GetString("STR_MISSING_USER_IDENTIFIER"));
            // The match uses EndsWith, so a short configured name matches a claim type that is a
            // longer URI ending in that name. The first match wins.
            var userIdentifierValueClaim = saml2Response.ClaimsIdentity?.Claims?
                    .Where(c => c.Type.EndsWith(userIdentifier))
                    .Select(c => c.Value)
                    .FirstOrDefault();
            if (string.IsNullOrEmpty(userIdentifierValueClaim))
            {
                throw new LoginException(SharedResourceManager.GetString("STR_CANNOT_FIND_IDENTIFIER_CLAIM"));
            }
            LogHelpers.LogInformation(authRequestParameters.ServiceId, authRequestParameters.CentralPointPath, "User information extracted from the response");

            return userIdentifierValueClaim;
        }

        private static ITfoxtec.Identity.Saml2.Http.HttpRequest MapHttpRequest(HttpListenerContext authListenerContext, string serviceId, string cpPath)
        {
            var request = authListenerContext.Request;
            string requestResponseBodyString;
            // The whole body is read with the request's declared content encoding. The stream can
            // be read only once, so the body is parsed here a single time.
            using (var bodyStream = new StreamReader(request.InputStream, request.ContentEncoding))
            {
                requestResponseBodyString = bodyStream.ReadToEnd();
            }
            // An empty body fails the login. This applies to a GET callback too, since GET
            // requests normally carry no body.
            if(string.IsNullOrWhiteSpace(requestResponseBodyString))
            {
                throw new LoginException(SharedResourceManager.GetString("STR_EMPTY_EXTERNAL_LOGIN_CALLBACK_RESPONSE"));
            }
            var pairs = requestResponseBodyString?.Split('&') ?? new string[] { };
            var nameValueCollection = new NameValueCollection();

            // Populate the name-value collection from the parsed pairs
            foreach (var pair in pairs)
            {
                // Each pair must split into exactly two parts. For example,
                // "SAMLResponse=X&RelayState=Y" gives two entries, but a pair such as "flag" or
                // "a=b=c" fails the whole parse.
                var keyValue = pair.Split('=');
                if (keyValue.Length == 2)
                {

                    var key = keyValue[0];
                    // Decoding happens after the split, so an encoded '=' (%3D) inside a value
                    // does not break its pair.
                    var value = HttpUtility.UrlDecode(keyValue[1]); // Decode the value

                    // Add the key-value pair to the name-value collection
                    nameValueCollection.Add(key, value);
                }
                else 
                {
                    LogHelpers.LogError(serviceId, cpPath, "Invalid parameter in the login response " + pair);
                    throw new LoginException(SharedResourceManager.GetString("STR_INVALID_PAARMETER_IN_lOGIN_RESPONSE")); 
                }
                
            }
            // Form is filled only for POST. For GET, the binding gets the raw query text and the
            // parsed query collection from the URL.
            var httpRequest = new ITfoxtec.Identity.Saml2.Http.HttpRequest
            {
                Method = authListenerContext.Request.HttpMethod,
                QueryString = authListenerContext.Request.Url.Query,
                Query = authListenerContext.Request.QueryString, //Converts query string to a name value collection
                Form = "POST".Equals(authListenerContext.Request.HttpMethod, StringComparison.InvariantCultureIgnoreCase) ? nameValueCollection : null
            };
            return httpRequest;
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
