using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.Serialization;
using System.Threading;
using System.Threading.Tasks;
using Wix.Common.UI;
using WixToolset.BootstrapperApplicationApi;
using Xunit;

namespace Wix.ExcelAddIn.UI.Tests
{
    public class SettingsPageTests
    {
        /// <summary>
        /// Each row gives the folder typed, the resource key of the expected error (null for none)
        /// and the folder the engine holds afterwards; the rows show a trailing backslash added to
        /// any non-empty folder, so "Excel Add-in" becomes "Excel Add-in\" and its error is
        /// formatted with that, while the empty folder stays empty.
        /// </summary>
        [Theory]
        [InlineData(@"C:\Program Files\Excel Add-in", null, @"C:\Program Files\Excel Add-in\")]
        [InlineData(@"Excel Add-in", "ErrorMessage_InvalidPath", @"Excel Add-in\")]
        [InlineData("", "ErrorMessage_Parameters", "")]
        public void The_install_folder_must_be_given_and_start_with_a_drive(string folder, string expectedError, string folderAfter)
        {
            var setup = new Setup();
            setup.Engine.SetVariableString("InstallFolder", folder, false);
            setup.Engine.SetVariableString("ApplicationType", Constants.APPLICATIONTYPE_SINGLETENANT, false);

            var errors = Validate(setup, new ComponentsMonitor(setup.Engine));

            // The errors are joined with "|", so a page with no errors gives the empty string that
            // a null key expects.
            Assert.Equal(expectedError == null ? string.Empty : string.Format(Localisation.ResourceManager.GetString(expectedError), folderAfter),
                string.Join("|", errors));
            Assert.Equal(folderAfter, setup.Engine.GetVariableString("InstallFolder"));
        }

        [Fact]
        public void Multi_tenant_settings_check_the_web_server_health()
        {
            using var server = new TestServer(HttpStatusCode.OK);
            var setup = new Setup();
            setup.Engine.SetVariableString("InstallFolder", @"C:\Apps\", false);
            setup.Engine.SetVariableString("ApplicationType", Constants.APPLICATIONTYPE_MULTITENANT, false);
            // The URL goes in without its trailing slash; the last assert shows validation puts
            // the slash back.
            setup.Engine.SetVariableString("WebServerUrl", server.Url.TrimEnd('/'), false);

            var errors = Validate(setup, new ComponentsMonitor(setup.Engine));

            Assert.Empty(errors);
            // Exactly one request, to the health-check path, proves the check stopped at the first
            // 200 answer.
            Assert.Equal("/api/HealthCheck", Assert.Single(server.Paths));
            Assert.Equal(server.Url, setup.Engine.GetVariableString("WebServerUrl"));
        }

        [Fact]
        public async Task The_health_check_gives_up_when_the_server_keeps_failing()
        {
            using var server = new TestServer(HttpStatusCode.ServiceUnavailable);
            var engine = new Engine();

            bool reachable = await new ComponentsMonitor(engine).IsWebsiteReachable($"{server.Url}api/HealthCheck", 2, 1, 1);

            Assert.False(reachable);
            // The server answers 503 every time, so the check returns false, and at least two
            // recorded paths show it asked again before giving up.
            Assert.True(server.Paths.Count >= 2);
        }

        /// <summary>
        /// Runs the page's own check (what Next does in the background). The page's constructor needs
        /// the WPF wizard window model, which can't load under Mono, so the page is made without it and
        /// given the two parts the check uses.
        /// </summary>
        private static List<string> Validate(Setup setup, IComponentsMonitor componentsMonitor)
        {
            // No constructor runs here, so every field but the two set below keeps its default
            // value.
            var page = (SettingsPageViewModel)FormatterServices.GetUninitializedObject(typeof(SettingsPageViewModel));
            const BindingFlags Private = BindingFlags.Instance | BindingFlags.NonPublic;
            typeof(SettingsPageViewModel).GetField("_wixCustomVariablesRepository", Private).SetValue(page, setup.Custom);
            typeof(SettingsPageViewModel).GetField("_componentsMonitor", Private).SetValue(page, componentsMonitor);
            // Reflection wraps anything ValidatePage throws in a TargetInvocationException.
            return (List<string>)typeof(SettingsPageViewModel).GetMethod("ValidatePage", Private).Invoke(page, [CancellationToken.None]);
        }

        /// <summary>A web server on 127.0.0.1 answering every request with one status.</summary>
        private sealed class TestServer : IDisposable
        {
            private readonly HttpListener _listener = new HttpListener();

            public TestServer(HttpStatusCode status)
            {
                // Binding to port 0 lets the system pick a free port; stopping the probe frees it
                // for the HttpListener.
                var probe = new TcpListener(IPAddress.Loopback, 0);
                probe.Start();
                int port = ((IPEndPoint)probe.LocalEndpoint).Port;
                probe.Stop();

                Url = $"http://127.0.0.1:{port}/";
                _listener.Prefixes.Add(Url);
                _listener.Start();
                // GetContext blocks on a pool thread; Dispose closes the listener, which makes
                // GetContext throw and ends the loop.
                Task.Run(() =>
                {
                    while (_listener.IsListening)
                    {
                        HttpListenerContext context;
                        try { context = _listener.GetContext(); }
                        catch (HttpListenerException) { return; }
                        catch (ObjectDisposedException) { return; }
                        // The lock is needed because this loop adds from a pool thread while the
                        // test reads the list.
                        lock (Paths) { Paths.Add(context.Request.Url.AbsolutePath); }
                        context.Response.StatusCode = (int)status;
                        context.Response.Close();
                    }
                });
            }

            public string Url { get; }

            public List<string> Paths { get; } = new List<string>();

            public void Dispose() => _listener.Close();
        }
    }
}
