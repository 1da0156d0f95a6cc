/*
 * Writes authentication log entries through one shared logger, passing the provider id, central
 * point path and message as structured fields at information or error level.
 */
using Microsoft.Extensions.Logging;

namespace LoginAuth.Helpers;

/// <summary>
/// Contains methods for logging CALTETIX Auth APIs Log
/// </summary>
public static class LogHelpers
{
    /// <summary>
    /// Resolved once, on first use of the class, so the service manager must already supply a
    /// logger factory by then.
    /// </summary>
    private static readonly ILogger _logger = Session.SessionVariables.ServiceManager.GetService<ILoggerFactory>().CreateLogger("LogHelpers");
    const string MESSAGE_TEMPLATE = "[Authentication] [Provider Id: {ProviderId}] [CentralPoint: ${CPPath}]\r\n{Message}";

    public static void LogInformation(string providerId, string cpPath, string message)
    {
        _logger.LogInformation(MESSAGE_TEMPLATE, providerId, cpPath, message);
    }

    public static void LogError(string providerId, string cpPath, string message)
    {
        _logger.LogError(MESSAGE_TEMPLATE, providerId, cpPath, message);
    }
}
