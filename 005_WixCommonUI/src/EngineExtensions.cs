/*
 * Wraps IEngine.Log with one helper per log level; each does nothing when the engine is null, so
 * callers can log without checking it first. Information messages go to the Standard level.
 */
using System;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    public static class EngineExtensions
    {
        public static void LogError(this IEngine engine, Exception exception = null)
        {
            engine?.Log(LogLevel.Error, exception?.ToString());
        }

        public static void LogError(this IEngine engine, string message, Exception exception = null)
        {
            // A newline separates the message from the exception text; a null exception leaves
            // just the message followed by a trailing newline.
            engine?.Log(LogLevel.Error, $"{message}{Environment.NewLine}{exception}");
        }

        public static void LogInformation(this IEngine engine, string message)
        {
            engine?.Log(LogLevel.Standard, message);
        }

        public static void LogDebug(this IEngine engine, string message)
        {
            engine?.Log(LogLevel.Debug, message);
        }

        public static void LogVerbose(this IEngine engine, string message)
        {
            engine?.Log(LogLevel.Verbose, message);
        }
    }
}
