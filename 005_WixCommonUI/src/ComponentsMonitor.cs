/*
 * Checks whether a URL answers with a success status, retrying within a total time budget and
 * logging each failed attempt through the Burn engine. It is exported as a shared MEF part that
 * imports the engine.
 */
using System;
using System.ComponentModel.Composition;
using System.Diagnostics.CodeAnalysis;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    [Export(typeof(IComponentsMonitor))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class ComponentsMonitor : IComponentsMonitor
    {
        private readonly IEngine _engine;

        [ImportingConstructor]
        public ComponentsMonitor(IEngine engine)
        {
            // Adds TLS 1.2 and 1.3 to the process-wide protocol set and keeps whatever was already
            // enabled.
            ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12 | SecurityProtocolType.Tls13;

            _engine = engine ?? throw new ArgumentNullException(nameof(engine));
        }

        [SuppressMessage("Minor Code Smell", "S2139:Exceptions should be either logged or rethrown but not both", Justification = "Fiscal Months Synchronization")]
        public async Task<bool> IsWebsiteReachable(string request, int attemptDuration, int attemptInterval, int requestTimeout, CancellationToken token = default, TimeSpan? initialDelay = default)
        {
            // The initial delay watches only the caller's token, so a cancellation during it
            // throws to the caller.
            if (initialDelay.HasValue)
            {
                await Task.Delay(initialDelay.Value, token).ConfigureAwait(false);
            }

            using var three_attempts_cancellation = CancellationTokenSource.CreateLinkedTokenSource(token);
            // All three durations are in seconds. Example: with an attemptDuration of 30, an
            // attemptInterval of 5 and a requestTimeout of 10, attempts of up to 10 s run with 5 s
            // pauses between them until 30 s have passed from here.
            three_attempts_cancellation.CancelAfter(TimeSpan.FromSeconds(attemptDuration));
            using var httpClient = new HttpClient { Timeout = TimeSpan.FromSeconds(requestTimeout) };

            try
            {
                while (true)
                {
                    try
                    {
                        using var response = await httpClient.GetAsync(request, three_attempts_cancellation.Token);
                        if (response.IsSuccessStatusCode)
                        {
                            return true;
                        }
                    }
                    catch (OperationCanceledException) when (!three_attempts_cancellation.IsCancellationRequested)
                    {
                        _engine.Log(LogLevel.Error, $"Request timeout reached on request {request}.");
                    }
                    catch (Exception ex)
                    {
                        // Also catches the cancellation when the budget runs out mid-request; the
                        // delay that follows then throws at once and ends the loop.
                        _engine.LogError($"Fail attempt on request {request}.\n{ex.Message}");
                    }

                    await Task.Delay(TimeSpan.FromSeconds(attemptInterval), three_attempts_cancellation.Token);
                }
            }
            catch (OperationCanceledException) when (three_attempts_cancellation.IsCancellationRequested && !token.IsCancellationRequested)
            {
                _engine.LogError($"All Attempts on request {request} has been unsuccessful.");
                return false;
            }
        }
    }
}
