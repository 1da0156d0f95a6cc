namespace LoginAuth.Models;

/// <summary>
/// The result of authenticate with external providers.
/// </summary>
public class ExternalLoginResult
{
    /// <summary>
    /// Auth Service Id.
    /// </summary>
    public string ServiceId { get; set; }

    /// <summary>
    /// X-User Header Value.
    /// </summary>
    public string LoginUserIdentifier { get; set; }

    /// <summary>
    /// CPPath OR First domain in External Systems.
    /// </summary>
    public string CentralPointPath { get; set; }

    /// <summary>
    /// RefreshToken.
    /// </summary>
    public string RefreshToken { get; set; }

    /// <summary>
    /// Authentication Status.
    /// </summary>
    public bool IsSuccessfulLogin { get; set; }

    /// <summary>
    /// Error message.
    /// </summary>
    public string ErrorMessage { get; set; }

    /// <summary>
    /// Is Enabled Remember Me.
    /// </summary>
    public bool IsEnabledRememberMe { get; set; }
}

/// <summary>
/// Contains login information for Login to CALTETIX
/// </summary>
public class CaltetixLoginInfo: ExternalLoginResult
{
    /// <summary>
    /// CaltetixUserName.
    /// </summary>
    public string CaltetixUserName { get; set; }
}
