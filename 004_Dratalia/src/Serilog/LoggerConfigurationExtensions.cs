/*
 * Adds a Serilog sink-configuration extension that builds an AzureLogAnalyticsSink from
 * credentials and registers it through Serilog's batching support. ConfigurationSettings serves
 * both as the batching options and as the source of the minimum level and level switch.
 */
using Serilog.Configuration;
using Dratalia.Utils.Logging.Sinks.AzureLogAnalytics;
using System;
using System.Net.Http;

namespace Serilog;

public static class LoggerConfigurationExtensions
{
    public static LoggerConfiguration AzureLogAnalytics(this LoggerSinkConfiguration loggerConfiguration, LoggerCredential credentials, ConfigurationSettings? configSettings = null, HttpClient? httpClient = null)
    {
        if (loggerConfiguration == null)
        {
            throw new ArgumentNullException(nameof(loggerConfiguration));
        }

        if (credentials == null)
        {
            throw new ArgumentNullException(nameof(credentials));
        }

        // Without settings, the default BatchingOptions and the Verbose minimum level apply.
        configSettings ??= new ConfigurationSettings();

        // The sink constructor validates the credentials and endpoint, so incomplete values throw
        // here while the logger is being configured.
        var lokiSink = new AzureLogAnalyticsSink(credentials, httpClient);

        return loggerConfiguration.Sink(lokiSink, configSettings, configSettings.MinLogLevel, configSettings.LevelSwitch);
    }
}
