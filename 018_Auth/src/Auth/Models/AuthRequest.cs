/*
 * Holds one request in a flow: its parameters, nonce, owning flow id, requested redirect and
 * response.
 */
using Auth.Models.Flow.RequestParameters;

namespace Auth.Models;

public class AuthRequest
{
    public RequestParameters Parameters { get; set; }
    /// <summary>
    /// Null when Parameters is not OAuth, such as SAML2 parameters.
    /// </summary>
    public OAuthRequestParameters OAuthRequestParameters => Parameters as OAuthRequestParameters;
    public string Nonce { get; set; }
    public string FlowId { get; set; }
    public string RequestedRedirectUrl { get; set; }
    public DateTimeOffset TimeCreated { get; set; } = DateTimeOffset.UtcNow;
    public AuthResponse Response { get; set; }
}
