/*
 * Context shared by every request-parameter type: return URL, language, service id, iframe and
 * mobile flags, and a SignalRId.
 */
namespace Auth.Models.Flow.RequestParameters;

public class DrataliaParameters
{
    public string CentralPointHash { get; set; }
    public string CentralPointPath { get; set; }
    public string ReturnUrl { get; set; }
    public string Lang { get; set; }
    public string ServiceId { get; set; }
    public bool IsIframe { get; set; }
    public string SignalRId { get; set; }
    /// <summary>
    /// Defaults to true; the OAuth refresh-token changes only happen when it is set.
    /// </summary>
    public bool AllowRememberMe { get; set; } = true;
    public bool ForceMobileMode { get; set; }
}
