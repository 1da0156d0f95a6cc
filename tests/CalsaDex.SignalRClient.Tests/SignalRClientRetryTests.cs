/*
 * Pins the SignalR client's reconnect delay list and its end-of-retries signal. The private retry
 * policy is reached by reflection and stepped by hand, so the delays are read without being waited
 * out. A start against a port where nothing listens then closes the connection, the client raises
 * OnMaxRetriesReached, and the handler's Reset request clears the exhausted state.
 */
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading;
using CalsaDex.Dratalia.SignalRClient;
using Microsoft.Extensions.Logging.Abstractions;
using Xunit;

namespace CalsaDex.SignalRClient.Tests
{
    public class SignalRClientRetryTests
    {
        /// <summary>
        /// Binding port 0 makes the OS pick an unused loopback port; the listener is stopped again,
        /// so nothing answers there when the client connects.
        /// </summary>
        private static int FreeLocalPort()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        [Fact]
        public void RetriesRunOutAfterTheDelayListAndRaiseOnMaxRetriesReached()
        {
            var configuration = new SignalRClientConfiguration($"http://127.0.0.1:{FreeLocalPort()}/", new Dictionary<string, string>(), new Dictionary<string, string>());
            using (var client = new Dratalia.SignalRClient.SignalRClient(NullLogger.Instance, configuration))
            {
                // The client's policy is internal; waiting out its real delays would take over three minutes.
                object policy = typeof(Dratalia.SignalRClient.SignalRClient).GetField("_retryPolicy", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(client);
                MethodInfo next = policy.GetType().GetMethod("NextRetryDelayInMilliSeconds");
                PropertyInfo maxReached = policy.GetType().GetProperty("IsMaxRetriesReached");

                var delays = new List<int?>();
                for (int i = 0; i < 7; i++)
                {
                    delays.Add((int?)next.Invoke(policy, null));
                }

                // Seven delays in milliseconds: 0+2000+10000+30000+30000+60000+60000 adds up to
                // 192000, which is the three minutes and more the test avoids waiting.
                Assert.Equal(new int?[] { 0, 2000, 10000, 30000, 30000, 60000, 60000 }, delays);
                Assert.True((bool)maxReached.GetValue(policy));
                // Once the seven are spent, an eighth call yields null instead of a delay.
                Assert.Null(next.Invoke(policy, null));

                // No server listens: the failed start closes the connection, and the close handler finds the retries spent.
                using (var raised = new ManualResetEventSlim())
                {
                    client.OnMaxRetriesReached += (sender, e) =>
                    {
                        e.Reset = true;
                        raised.Set();
                    };

                    // The result of this wait is not asserted; what counts is the event raised
                    // from the failed start.
                    client.SafeStart().Wait(10000);

                    Assert.True(raised.Wait(10000));
                    // Reset from the handler starts the delay list over.
                    Assert.True(SpinWait.SpinUntil(() => !(bool)maxReached.GetValue(policy), 5000));
                }
            }
        }
    }
}
