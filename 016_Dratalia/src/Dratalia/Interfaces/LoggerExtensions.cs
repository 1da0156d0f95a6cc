using System;
using Microsoft.Extensions.Logging;
using System.Collections.Generic;

#pragma warning disable SA1402 // needed for several logging extensions

namespace Dratalia.Interfaces
{
    /// <summary>
    /// Common extensions to the <see cref="ILogger"/> interface.
    /// </summary>
    public static class LoggerExtensions
    {
        /// <summary>
        /// Creates a new logging scope, but pass the data of an available <see cref="IContextManager"/> instance.
        /// </summary>
        /// <param name="logger">The logging instance.</param>
        /// <param name="contextManager">The context manager to take the values from.</param>
        /// <param name="logAction">The callback to be executed with this scope.</param>
        public static void WithContextManager(this ILogger logger, IContextManager contextManager, Action<ILogger> logAction)
        {
            if (logger == null)
            {
                throw new ArgumentNullException(nameof(logger));
            }

            // The context manager may be null; only the logger and the callback are required.
            if (logAction == null)
            {
                throw new ArgumentNullException(nameof(logAction));
            }

            // The scope is disposed even when logAction throws, so scope data never leaks into
            // later log entries.
            using (BeginScope(logger, contextManager))
            {
                logAction(logger);
            }
        }

        /// <summary>
        /// Creates a new logging scope, filled with standard data and the given properties.
        /// </summary>
        /// <param name="logger">The logging instance.</param>
        /// <param name="contextManager">The context manager. Data of this manger will take precedence over the extra values.</param>
        /// <param name="envId">The logged-in environment.</param>
        /// <param name="dataModelId">The currently open data model.</param>
        /// <param name="viewId">The currently open view.</param>
        public static IDisposable BeginScope(this ILogger logger, IContextManager contextManager, string? envId = null, string? dataModelId = null, string? viewId = null)
        {
            if (logger == null)
            {
                throw new ArgumentNullException(nameof(logger));
            }

            var parameters = new Dictionary<string, object>();

            // A null context manager only drops the user and central point entries; the scope is
            // still created.
            if (contextManager != null)
            {
                // Add throws on a duplicate key, so each key is added once; context values come
                // first and the extra values use different keys, so they never collide.
                parameters.Add("User", contextManager.UserName);
                // Stored even when the central point is null, so the key is present with a null
                // value.
                parameters.Add("CentralPoint", contextManager.CentralPoint?.Path);

                // Only present while a session is impersonated, so a missing key means no
                // impersonation.
                if (!string.IsNullOrEmpty(contextManager.ImpersonatedBy))
                {
                    parameters.Add("ImpersonatedBy", contextManager.ImpersonatedBy);
                }
            }

            // Null or empty ids are left out rather than logged as blank values.
            if (!string.IsNullOrEmpty(envId))
            {
                parameters.Add("Environment ID", envId);
            }

            if (!string.IsNullOrEmpty(dataModelId))
            {
                parameters.Add("Data Model ID", dataModelId);
            }

            if (!string.IsNullOrEmpty(viewId))
            {
                parameters.Add("View ID", viewId);
            }

            // Passing a dictionary lets structured logging providers expose each entry as a named
            // scope property.
            return logger.BeginScope(parameters);
        }
    }
}
