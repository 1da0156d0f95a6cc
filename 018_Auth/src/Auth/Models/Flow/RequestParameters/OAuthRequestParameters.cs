/*
 * Builds OAuth2 request settings from an IdentityService. FromIdentityDefault copies the endpoints
 * and client credentials and creates a fresh PKCE verifier and challenge. Clone copies the
 * settings and the inherited context fields for another request. UpdateParamsForRefreshToken then
 * changes a set of parameters so the provider issues a refresh token. RequestType stays
 * AuthorizationCode unless it is set.
 */
using System.Collections.Generic;
using System.Security.Cryptography;
using System.Text;

using Auth.Models.Enums;

using IdentityModel;
using IdentityModel.Client;

namespace Auth.Models.Flow.RequestParameters;

public class OAuthRequestParameters : RequestParameters
{
    public RequestTypes RequestType { get; set; }

    public string AuthorizationEndpoint { get; set; }
    public string TokenEndpoint { get; set; }
    public string UserInfosEndpoint { get; set; }

    public string ClientId { get; set; }
    public string ClientSecret { get; set; }
    public string Scope { get; set; }
    public string ResponseType { get; set; }
    public string RedirectUri { get; set; }
    public string ResponseMode { get; set; }
    public string AuthorizationCode { get; set; }

    /// <summary>
    /// FromIdentityDefault replaces this default with the service's value, even when that value is
    /// null.
    /// </summary>
    public string UserIdentifier { get; set; } = "email";

    /// <summary>
    /// FromIdentityDefault overwrites this default with the service's Prompt, null included.
    /// </summary>
    public string Prompt { get; set; } = "login";
    public int? MaxAge { get; set; }
    public string RefreshToken { get; set; }
    /// <summary>
    /// Each instance starts with its own empty list of extra key/value pairs.
    /// </summary>
    public Parameters ExtraParams { get; set; } = new();
    public string RequestMethod { get; set; }

    public ProviderType ProviderType { get; set; }

    public string CodeChallenge { get; set; }
    public string CodeChallengeMethod { get; set; }
    public string CodeVerifier { get; set; }

    public static OAuthRequestParameters FromIdentityDefault(IdentityService identityService)
    {
        // Only null is rejected, so an empty ClientId or ClientSecret passes these checks.
        Guard.GuardNotNull(identityService, "An identity model has to be defined to create a AuthRequestParameters.");
        Guard.GuardNotNull(identityService.ClientId, "An identity model should contain the clientId to create a AuthRequestParameters.");
        Guard.GuardNotNull(identityService.ClientSecret, "An identity model should contain the clientSercret to create a AuthRequestParameters.");

        // The verifier is a random id. The challenge is the Base64Url-encoded SHA-256 of the
        // verifier's UTF-8 bytes, which matches the "S256" method set below. CodeVerifier is kept
        // so the later token request can send it.
        var codeVerifier = CryptoRandom.CreateUniqueId();
        using var sha256 = SHA256.Create();
        var codeChallenge = Base64Url.Encode(sha256.ComputeHash(Encoding.UTF8.GetBytes(codeVerifier)));
        // Scope falls back to "openid" only when null. RequestMethod is stored as the enum name
        // "HttpRedirect", and the response is asked for by form_post.
        var service = new OAuthRequestParameters()
        {
            ResponseType = "code",
            Scope = identityService.Scope ?? "openid",
            ResponseMode = "form_post",
            RedirectUri = identityService.RedirectUri,
            RequestMethod = nameof(RequestMethods.HttpRedirect),
            UserIdentifier = identityService.UserIdentifier,
            ProviderType = identityService.ProviderType,
            AuthorizationEndpoint = identityService.AuthorizationEndpoint,
            TokenEndpoint = identityService.TokenEndpoint,
            UserInfosEndpoint = identityService.UserInfosEndpoint,
            ClientId = identityService.ClientId,
            ClientSecret = identityService.ClientSecret,
            Prompt = identityService.Prompt,
            CodeVerifier = codeVerifier,
            CodeChallenge = codeChallenge,
            CodeChallengeMethod = "S256"
        };
        // MaxAge stays null unless enabled; for example, MaxAgeEnabled=true with MaxAgeDelay=3600
        // gives MaxAge 3600.
        if (identityService.MaxAgeEnabled)
        {
            service.MaxAge = identityService.MaxAgeDelay;
        }
        return service;
    }

    /// <summary>
    /// Copies every property, but ExtraParams is the same list object, so changes made through one
    /// copy show in the other.
    /// </summary>
    public OAuthRequestParameters Clone()
    {
        return new OAuthRequestParameters()
        {
            ProviderType = ProviderType,
            RequestType = RequestType,
            AuthorizationEndpoint = AuthorizationEndpoint,
            TokenEndpoint = TokenEndpoint,
            ClientId = ClientId,
            ClientSecret = ClientSecret,
            Scope = Scope,
            ResponseType = ResponseType,
            RedirectUri = RedirectUri,
            ResponseMode = ResponseMode,
            AuthorizationCode = AuthorizationCode,
            RefreshToken = RefreshToken,
            RequestMethod = RequestMethod,
            UserIdentifier = UserIdentifier,
            Prompt = Prompt,
            MaxAge = MaxAge,
            UserInfosEndpoint = UserInfosEndpoint,
            ExtraParams = ExtraParams,
            CodeChallenge = CodeChallenge,
            CodeChallengeMethod = CodeChallengeMethod,
            CodeVerifier = CodeVerifier,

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

    /// <summary>
    /// For Google, any access_type entry in ExtraParams is replaced with offline. For Azure,
    /// offline_access is appended to Scope. Both changes happen only when AllowRememberMe is true.
    /// </summary>
    public void UpdateParamsForRefreshToken()
    {
        if (AllowRememberMe && ProviderType == ProviderType.Google)
        {
            // Takes the first access_type value found; for example, ("access_type","online") is
            // removed and ("access_type","offline") is added below.
            var accessType = ExtraParams.Where(x => x.Key == "access_type").Select(x => x.Value).FirstOrDefault();
            if (!string.IsNullOrEmpty(accessType))
            {
                ExtraParams.Remove(new KeyValuePair<string, string>("access_type", accessType));
            }
            ExtraParams.Add("access_type", "offline");
        }
        // The Contains check keeps repeated calls from adding offline_access twice; for example,
        // "openid email" becomes "openid email offline_access".
        if (AllowRememberMe && ProviderType == ProviderType.Azure && !Scope.Contains("offline_access"))
        {
            Scope += " offline_access";
        }
    }
}
