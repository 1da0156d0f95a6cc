/*
 * Starts a tracing Activity from one of six fixed ActivitySources together with a logging scope,
 * logs begin and end messages, and returns one disposable that ends both. The enum value is used
 * as an index into ActivitySources, so the enum values and the array order must stay aligned.
 * BeginActivityScope puts the activity id and any parent span id into the scope state;
 * CombinedDisposable disposes the scope first, then logs the end and disposes the activity. The
 * two log methods are generated from their LoggerMessage attributes.
 */
using Microsoft.Extensions.Logging;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;

namespace Microsoft.Extensions.Logging;

/// <summary>
/// Each value is an index into ActivitySources, e.g. Dratalia = 3 picks the source named
/// "Dratalia".
/// </summary>
public enum ActivitySourceType
{
    AIProxy = 0,
    CustomerZone = 1,
    CustomerZoneScheduler = 2,
    Dratalia = 3,
    DrataliaCopilot = 4,
    DrataliaScheduler = 5
}

public static partial class ILoggerExtensions
{
    /// <summary>
    /// The order must match ActivitySourceType.
    /// </summary>
    public static readonly ActivitySource[] ActivitySources =
    [
        new ActivitySource("AIProxy"),
        new ActivitySource("CustomerZone"),
        new ActivitySource("CustomerZone.Scheduler"),
        new ActivitySource("Dratalia"),
        new ActivitySource("Dratalia.Copilot"),
        new ActivitySource("Dratalia.Scheduler")
    ];

    private sealed class CombinedDisposable : IDisposable
    {
        private readonly ILogger _logger;
        private readonly LogLevel _logLevel;
        private readonly ActivitySourceType _activitySourceType;
        private readonly string _name;
        private readonly Activity? _activity;
        private readonly IDisposable? _loggerScopeDisposable;

        public CombinedDisposable(ILogger logger, LogLevel logLevel, ActivitySourceType activitySourceType, string name, Activity? activity, IDisposable? loggerScopeDisposable)
        {
            _logger = logger;
            _logLevel = logLevel;
            _activitySourceType = activitySourceType;
            _name = name;
            _activity = activity;
            _loggerScopeDisposable = loggerScopeDisposable;
        }

        public void Dispose()
        {
            _loggerScopeDisposable?.Dispose();

            // When no activity was started, no end message is logged, although the begin message
            // was.
            if (_activity is not null)
            {
                _logger.LogEndActivity(_logLevel, _activitySourceType, _name, _activity.Id);
                _activity.Dispose();
            }
        }
    }

    public static IDisposable BeginActivityScope(
    this ILogger logger,
    ActivitySourceType activity,
    string name,
    Dictionary<string, object>? state = null,
    LogLevel logLevel = LogLevel.Debug,
    ActivityContext parentContext = default)
    {
        // A dictionary passed in by the caller is modified in place with the activity keys.
        state ??= [];
        Activity? innerActivity = null;

        try
        {
            // CustomerZoneScheduler (2) selects the source "CustomerZone.Scheduler"; StartActivity
            // returns null when no listener samples the source.
            innerActivity = ActivitySources[(int)activity].StartActivity(name, ActivityKind.Internal, parentContext);
            if (innerActivity is not null)
            {
                state["ActivityId"] = innerActivity.Id?.ToString() ?? "";
                // A default ParentSpanId means there is no parent, so the key is left out.
                if (innerActivity.ParentSpanId != default)
                {
                    state["ParentSpanId"] = innerActivity.ParentSpanId.ToString();
                }
            }

            var loggerScopeDisposable = logger.BeginScope(state);
            logger.LogBeginActivity(logLevel, activity, name, innerActivity?.Id);

            return new CombinedDisposable(logger, logLevel, activity, name, innerActivity, loggerScopeDisposable);
        }
        catch
        {
            // If the scope or the begin log throws, the started activity is disposed before
            // rethrowing so it does not stay open.
            innerActivity?.Dispose();
            throw;
        }
    }

    /// <summary>
    /// Fixed event ids let begin and end messages be filtered by id.
    /// </summary>
    [LoggerMessage(EventId = 1639663303, Message = "Begin Activity {ActivityType} - {ActivityName} ({ActivityId})")]
    private static partial void LogBeginActivity(this ILogger logger, LogLevel logLevel, ActivitySourceType activityType, string activityName, string? activityId);

    [LoggerMessage(EventId = 1523065365, Message = "End Activity {ActivityType} - {ActivityName} ({ActivityId})")]
    private static partial void LogEndActivity(this ILogger logger, LogLevel logLevel, ActivitySourceType activityType, string activityName, string? activityId);
}
