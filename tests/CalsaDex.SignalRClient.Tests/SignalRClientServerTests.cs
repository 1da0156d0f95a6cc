/*
 * Runs the SignalR client end to end against the local central point server. It connects with a
 * login token, and a second login of the same user evicts its session, which makes the server send
 * ForceDisconnect. Once the server process is stopped, the client raises OnMaxRetriesReached and
 * its connection ends Disconnected. The retry policy is drained by reflection beforehand, so the
 * final close finds no delays left and does not retry for minutes.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Threading;
using BICoreModels.ServiceModels;
using CalsaDex.Dratalia.SignalRClient;
using Excel.GartaZo;
using Excel.GartaZo.Tests;
using Microsoft.AspNet.SignalR.Client;
using Microsoft.Extensions.Logging.Abstractions;
using Xunit;

namespace CalsaDex.SignalRClient.Tests
{
    public class SignalRClientServerTests
    {
        [Fact]
        public void ConnectsReceivesForceDisconnectOnEvictionAndRunsOutOfRetriesWhenTheServerIsGone()
        {
            // Creating the fixture starts the server and points GartaZosConfiguration at its port.
            // It is disposed by hand in the finally block below rather than by xUnit.
            var server = new CentralPointServerFixture();
            var auth = new DrataliaExcelAuthClient();
            // Each login gets a fresh request. Both logins use the same user, which is what leads
            // to the eviction.
            ConnectForExcelWithRememberMeRequest Jdoe() => new ConnectForExcelWithRememberMeRequest { CpPath = "DEMO", User = "jdoe", Password = "Plain#2024", ProductId = "0812" };
            var first = auth.AuthenticateWithRememberMe(Jdoe()).AccessKey;

            var configuration = new SignalRClientConfiguration(GartaZosConfiguration.BaseURL,
                new Dictionary<string, string> { { "BrowserTabId", Guid.NewGuid().ToString("N") }, { "ProductCode", "0812" } },
                new Dictionary<string, string> { { "Token", first } });
            using (var client = new Dratalia.SignalRClient.SignalRClient(NullLogger.Instance, configuration))
            using (var forced = new ManualResetEventSlim())
            using (var maxRetries = new ManualResetEventSlim())
            {
                client.On("ForceDisconnect", forced.Set);
                client.OnMaxRetriesReached += (sender, e) => maxRetries.Set();
                var connection = (HubConnection)typeof(Dratalia.SignalRClient.SignalRClient).GetField("_connection", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(client);
                try
                {
                    Assert.True(client.SafeStart().Wait(15000));
                    Assert.Equal(ConnectionState.Connected, connection.State);
                    Assert.True(client.Authenticate().Wait(5000));

                    // A second login of the same user evicts the first session, whose connection is told to go.
                    var second = auth.AuthenticateWithRememberMe(Jdoe());
                    Assert.True(second.IsEvictionNeeded);
                    // The eviction call authenticates with the static LoginToken, so that token
                    // must be the second session's key.
                    GartaZosConfiguration.LoginToken = second.AccessKey;
                    Assert.Single(new DrataliaExcelCentralPointClient().PostConnectEviction().Evicted);
                    Assert.True(forced.Wait(5000));
                    Assert.False(auth.IsTokenValid(new IsTokenValidForExcelAddInRequest(first, "jdoe")).Result);

                    // The client's delays add up to over three minutes: they are spent here, so the next close finds none left.
                    object policy = typeof(Dratalia.SignalRClient.SignalRClient).GetField("_retryPolicy", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(client);
                    MethodInfo next = policy.GetType().GetMethod("NextRetryDelayInMilliSeconds");
                    // Each call consumes one delay; the loop stops at the first null, when the
                    // list is spent.
                    while (next.Invoke(policy, null) != null)
                    {
                    }
                }
                finally
                {
                    // Stopping the server in finally also ends the child process when an assertion
                    // above fails.
                    server.Dispose();
                }

                // With the server gone the connection's reconnects fail until it closes, and the close finds the retries spent.
                Assert.True(maxRetries.Wait(30000));
                Assert.Equal(ConnectionState.Disconnected, connection.State);
            }
        }
    }
}
