/*
 * Batching options extended with the level switch and minimum level that the sink registration
 * passes to Serilog.
 */
using Serilog.Configuration;
using Serilog.Core;
using Serilog.Events;

namespace Dratalia.Utils.Logging.Sinks.AzureLogAnalytics;

public class ConfigurationSettings : BatchingOptions
{
    public LoggingLevelSwitch? LevelSwitch { get; set; }
    /// <summary>
    /// default(LogEventLevel) is Verbose, the lowest level, so nothing is filtered unless set.
    /// </summary>
    public LogEventLevel MinLogLevel { get; set; } = default(LogEventLevel);
}
