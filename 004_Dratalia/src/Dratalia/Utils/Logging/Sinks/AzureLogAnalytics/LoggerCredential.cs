namespace Dratalia.Utils.Logging.Sinks.AzureLogAnalytics;

/// <summary>
/// Where the sink posts (data collection endpoint, rule and stream) and the app registration it
/// signs in with.
/// </summary>
public class LoggerCredential
{
    public string? Endpoint { get; set; }
    public string? ImmutableId { get; set; }
    public string? StreamName { get; set; }
    public string? TenantId { get; set; }
    public string? ClientId { get; set; }
    public string? ClientSecret { get; set; }
}
