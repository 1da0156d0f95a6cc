/*
 * Wraps a SignalR hub connection to the "SyncHub" hub, built from the configured host, query
 * string and headers, and sends its trace output to the logger. Callers register handlers with On,
 * connect with SafeStart, and stop with SafeStop or Dispose. Each Closed event goes to
 * OnClosedRetryHandler, which uses the ClientRetryPolicy delays to arm a one-shot timer whose
 * callback calls SafeStart. When the delays run out, OnMaxRetriesReached lets a subscriber restart
 * the sequence; otherwise no further attempt is scheduled.
 */
using Microsoft.AspNet.SignalR.Client;
using Microsoft.Extensions.Logging;
using EltaFen;

using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;

namespace CalsaDex.Dratalia.SignalRClient
{
    public class SignalRClient : IDisposable
    {
        private const string CALTETIX_DEFAULT_PROXY = "SyncHub";
        private readonly ILogger _logger;
        private readonly HubConnection _connection;
        private readonly IHubProxy _proxy;
        private readonly ClientRetryPolicy _retryPolicy = new();
        /// <summary>
        /// Non-null while a reconnect is pending, so a second Closed event in that window does not
        /// schedule another attempt.
        /// </summary>
        private Timer? _reconnectTimer;
        /// <summary>
        /// Raised inside the Closed handler once all retry delays are used; a subscriber sets Reset
        /// to true to restart the sequence.
        /// </summary>
        public event EventHandler<RetryEventArgs>? OnMaxRetriesReached;
        private bool _disposed;

        public SignalRClient(ILogger logger, SignalRClientConfiguration configuration)
        {
            _logger = logger;
            _connection = new HubConnection(configuration.Host, configuration.QueryString);
            foreach (var header in configuration.Headers)
            {
                _connection.Headers.Add(header.Key, header.Value);
            }

            _connection.TraceLevel = TraceLevels.Events | TraceLevels.StateChanges;
            _connection.TraceWriter = new SignalRLoggerTextWriter(logger);
            // This subscription is what turns every close into a reconnect attempt; SafeStop(true)
            // removes it.
            _connection.Closed += OnClosedRetryHandler;
            // Created in the constructor so the proxy exists before any Start call, which this
            // SignalR client requires for hub proxies.
            _proxy = _connection.CreateHubProxy(CALTETIX_DEFAULT_PROXY);
        }

        public Task Authenticate()
        {
            // When not connected, nothing is sent and an already completed task is returned.
            return _connection.State == ConnectionState.Connected ? _proxy.Invoke("Authenticated") : Task.CompletedTask;
        }

        public void On(string methodName, Action callback)
        {
            if (string.IsNullOrEmpty(methodName))
            {
                throw new ArgumentNullException(nameof(methodName));
            }

            if (callback == null)
            {
                throw new ArgumentNullException(nameof(callback));
            }

            
            // The wrapper logs a callback's exception instead of letting it escape into the
            // connection's message dispatch.
            _proxy.On(methodName, () =>
            {
                try
                {
                    callback();
                }
                catch (Exception ex)
                {
                    _logger.LogError(ex, "[[WS] - On" + methodName);
                }
                
            });

        }

        public async Task SafeStart()
        {
            try
            {
                // Only a Disconnected connection is started, so a call while connecting,
                // reconnecting or connected does nothing.
                if (_connection.State is ConnectionState.Disconnected)
                {
                    await _connection.Start();
                }
            }
            catch (Exception ex)
            {
                // Failures are logged and swallowed, so the returned task still completes
                // successfully.
                _logger.LogError(ex, "[[WS] - OnSafeStart");
            }
        }
        
        public void SafeStop(bool force)
        {
            try
            {
                if (_connection.State is not ConnectionState.Disconnected)
                {
                    // Without force, the close caused by Stop reaches OnClosedRetryHandler and
                    // schedules a reconnect.
                    if (force)
                    {
                        _connection.Closed -= OnClosedRetryHandler;
                    }
                    _connection.Stop();
                }
            }
            catch (Exception ex)
            {
                _logger.LogError(ex, "[[WS] - OnSafeStop");
            }
        }
        
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            if (_disposed)
            {
                return;
            }
            
            if (disposing)
            {
                // Disposing the timer first cancels a reconnect that has not fired yet, before the
                // connection is stopped and disposed.
                _reconnectTimer?.Dispose();
                if (_connection is not null)
                {
                    // force is true so the close raised by Stop does not arm a new timer on a
                    // connection being disposed.
                    SafeStop(true);
                    _connection.Dispose();
                }
            }

            _disposed = true;
        }
        
        private void OnClosedRetryHandler()
        {
            if (_reconnectTimer == null)
            {
                // With seven delays (0, 2000, 10000, 30000, 30000, 60000, 60000 ms), this is true
                // on the eighth close in a row without a Reset.
                if (_retryPolicy.IsMaxRetriesReached)
                {
                    var eventArgs = new RetryEventArgs();
                    OnMaxRetriesReached?.Invoke(this, eventArgs);
                    if (eventArgs.Reset)
                    {
                        _retryPolicy.Reset();
                    }
                }

                var delay = _retryPolicy.NextRetryDelayInMilliSeconds();
                // No value means the delays are used up and no subscriber set Reset, so
                // reconnection stops here.
                if (delay.HasValue)
                {
                    // One-shot timer; clearing the field before starting lets the close from a
                    // failed start schedule the next attempt. It is stored before it is started,
                    // so even a 0 ms delay clears the field only after it was set.
                    _reconnectTimer = new Timer(async _ =>
                    {
                        _reconnectTimer = null;
                        await SafeStart();
                    }, null, Timeout.Infinite, Timeout.Infinite);
                    _reconnectTimer.Change(delay.GetValueOrDefault(), Timeout.Infinite);
                }
            }
        }
    }

    public class RetryEventArgs : EventArgs
    {
        /// <summary>
        /// Defaults to false; set to true by an OnMaxRetriesReached handler to rewind the retry
        /// delays to the start.
        /// </summary>
        public bool Reset { get; set; }
    }

    public record SignalRClientConfiguration
    {
        public SignalRClientConfiguration(string url, IDictionary<string, string> querystring, IDictionary<string, string> headers)
        {
            Host = url;
            QueryString = querystring;
            Headers = headers;
        }

        public string Host { get; }

        public IDictionary<string, string> QueryString { get; }

        public IDictionary<string, string> Headers { get; }
    }
}
