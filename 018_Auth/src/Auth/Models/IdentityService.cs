/*
 * Configures one identity provider, holding OAuth2 endpoints and client credentials alongside
 * SAML2 settings. The request-parameter builders read it to create the parameters for each flow.
 * Setting AuthorizationEndpoint also derives ProviderType from the URL text, so the two stay in
 * step.
 */
using Auth.Models.Enums;

namespace Auth.Models;

public class IdentityService
{
    public string Id { get; set; } = Guid.NewGuid().ToString();
    public string Name { get; set; }
    public ProviderType ProviderType { get; set; }
    public ServiceType ServiceType { get; set; } = ServiceType.OAUTH2;
    public string UserIdentifier { get; set; }

    public IdentityService()
    {
    }

    /// <summary>
    /// Checks are case-sensitive and run in order, with google first. An endpoint containing
    /// "microsoftonline" gives Azure, and one containing neither word gives Other.
    /// </summary>
    void SetProviderType(string authorizationEndpoint)
    {
        if (authorizationEndpoint.Contains("google"))
        {
            ProviderType = ProviderType.Google;
            return;
        }

        var containsAzureWord = new[] { "azure", "microsoftonline" }.Any(c => authorizationEndpoint.Contains(c));
        if (containsAzureWord)
        {
            ProviderType = ProviderType.Azure;
            return;
        }

        ProviderType = ProviderType.Other;
    }

    public string DiscoveryEndpoint { get; set; }

    private string _authorizationEndpoint;
    public string AuthorizationEndpoint
    {
        get => _authorizationEndpoint;
        set
        {
            // ProviderType is recomputed on each set, so in an object initializer it overrides any
            // ProviderType assigned earlier.
            SetProviderType(value);
            _authorizationEndpoint = value;
        }
    }
    public string TokenEndpoint { get; set; }
    public string UserInfosEndpoint { get; set; }

    public string RedirectUri { get; set; }

    public string Scope { get; set; }

    public string Prompt { get; set; }

    public bool MaxAgeEnabled { get; set; }
    /// <summary>
    /// Used as MaxAge only when MaxAgeEnabled is true.
    /// </summary>
    public int MaxAgeDelay { get; set; }

    public string ClientId { get; set; }
    public string ClientSecret { get; set; }

    /// <summary>
    /// Both arguments must be non-null; every other setting keeps its default.
    /// </summary>
    public IdentityService(string clientId, string clientScret)
    {
        ClientId = clientId ?? throw new ArgumentNullException(nameof(clientId));
        ClientSecret = clientScret ?? throw new ArgumentNullException(nameof(clientScret));
    }

    //Saml2 properties
    //They have equivalents for OAuth, it's 'unpacked' in 'RequestParameters'
    public string AllowedIssuer { get; set; }
    public string SingleSignOnDestination { get; set; }
    public string SingleLogoutDestination { get; set; }
    public string Certificate { get; set; }
    public bool ForceAuthentication { get; set; }
    public string Issuer { get; set; }

    //Correspond to the url the provider should redirect to
    public string WebRedirectUri { get; set; }
}
