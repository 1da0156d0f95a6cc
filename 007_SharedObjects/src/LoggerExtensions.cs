/*
 * Logs an exception at error level with one fixed, generic message.
 */
using Microsoft.Extensions.Logging;

namespace Shared.Objects
{
  public static class LoggerExtensions
  {
    public static void LogError(this ILogger logger, System.Exception exception)
    {
      logger.LogError(exception, "An unexpected exception occured.");
    }
  }
}
