/*
 * Starts the identity provider and the central point server as child processes on free loopback
 * ports and wires the tests to them. The identity provider starts first, because its JWKS
 * certificate and address go into the two provider entries written to the server's data. That data
 * is a copy of centralpoint.json saved to a temp file and passed on the command line. Afterwards
 * GartaZosConfiguration points at the server, and the session's ServiceManager hands out LogLines
 * as logger factory. Dispose stops whatever was started and deletes the temp file, and the
 * constructor calls it when startup fails partway.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading.Tasks;
using BICoreModels.ViewModels;
using Dratalia.Services;
using Excel.GartaZo;
using Microsoft.Extensions.Logging;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace LoginAuth.Tests
{
    /// <summary>
    /// Runs the identity provider and central point server stand-ins on free ports of 127.0.0.1
    /// (under Mono off Windows) and puts the stand-in browser (xdg-open) first on PATH. The server
    /// gets its shipped data with an OpenID Connect and a SAML 2.0 provider, both pointed at the
    /// identity provider, whose user jane.doe@idp.example.com is mapped to jdoe.
    /// </summary>
    public sealed class SignOnFixture : IDisposable
    {
        public const string CentralPoint = "DEMO";
        public const string ProviderId = "OIDC";
        public const string SamlProviderId = "SAML";

        private Process _identityProvider;
        private Process _server;
        /// <summary>
        /// GetTempFileName creates the file here, so Dispose can delete it even when startup fails
        /// before the file is written.
        /// </summary>
        private readonly string _data = Path.GetTempFileName();

        public SignOnFixture()
        {
            try
            {
                StartStandIns();
            }
            catch
            {
                Dispose();
                throw;
            }
        }

        private void StartStandIns()
        {
            var dir = AppDomain.CurrentDomain.BaseDirectory;
            // Both variables are set on this process, so child processes started from it
            // afterwards inherit the new PATH and BROWSER_LOG.
            Environment.SetEnvironmentVariable("PATH", dir + Path.PathSeparator + Environment.GetEnvironmentVariable("PATH"));
            BrowserLog = Path.Combine(dir, "browser.log");
            Environment.SetEnvironmentVariable("BROWSER_LOG", BrowserLog);

            var idpPort = FreePort();
            var idp = "http://127.0.0.1:" + idpPort;
            _identityProvider = Start("IdentityProvider.exe", idpPort.ToString());
            // The provider signs with one key: its certificate comes in the JWKS.
            using (var web = new WebClient())
                IdentityProviderCertificate = (string)JObject.Parse(web.DownloadString(idp + "/jwks"))["keys"][0]["x5c"][0];

            // Only a free port number is picked here; nothing listens on it at this point.
            var redirectUri = "http://127.0.0.1:" + FreePort() + "/signin/";
            var data = JObject.Parse(File.ReadAllText(Path.Combine(dir, "centralpoint.json")));
            // TypeNameHandling.Objects writes each entry's concrete type, so the OAuth and SAML
            // entries can be told apart when the array is read back.
            data["AuthServices"] = JArray.FromObject(new BaseAuthServiceViewModel[]
            {
                new OAuthServiceViewModel
                {
                    Id = ProviderId,
                    Description = "Stand-in OpenID Connect provider",
                    IsEnabled = true,
                    ClientId = "excel-addin",
                    // A public client: the provider checks PKCE and no secret, but 018 and 019 want a
                    // non-empty secret all the same; HasSecret false says it is not encrypted.
                    ClientSecret = "public-client",
                    DiscoveryEndpoint = idp + "/.well-known/openid-configuration",
                    AuthorizationEndpoint = idp + "/authorize",
                    TokenEndpoint = idp + "/token",
                    UserInfoEndpoint = idp + "/userinfo",
                    Scope = "openid email profile",
                    Prompt = "login",
                    UserIdentifier = "email",
                    ForceAuthentication = true,
                    ForceAuthenticationDelay = 300,
                    ExcelAddinRedirectUri = redirectUri,
                },
                new Saml2ServiceViewModel
                {
                    Id = SamlProviderId,
                    Description = "Stand-in SAML 2.0 provider",
                    IsEnabled = true,
                    Issuer = "http://localhost/Dratalia/",
                    AllowedIssuer = idp + "/saml",
                    SingleSignOnDestination = idp + "/saml/sso",
                    Certificate = IdentityProviderCertificate,
                    UserIdentifier = "emailaddress",
                    ExcelAddinRedirectUri = redirectUri,
                },
            }, JsonSerializer.Create(new JsonSerializerSettings { TypeNameHandling = TypeNameHandling.Objects }));
            var externalIds = data["Users"].Single(u => (string)u["User"]["UserName"] == "jdoe")["ExternalIds"];
            // Both providers map the same external identity to jdoe, so either sign-in resolves to
            // that user.
            externalIds[ProviderId] = externalIds[SamlProviderId] = "jane.doe@idp.example.com";
            File.WriteAllText(_data, data.ToString());

            var port = FreePort();
            // The data path is quoted so that a temp path with spaces stays one argument.
            _server = Start("CentralPointServer.exe", port + " \"" + _data + "\"");
            GartaZosConfiguration.SetWebServerUrl($"http://127.0.0.1:{port}/");

            var services = new ServiceManager();
            // Code that resolves ILoggerFactory through this ServiceManager gets Log, so its
            // messages end up in the fixture.
            services.Add<ILoggerFactory>(Log);
            Session.SessionVariables.ServiceManager = services;
        }

        public string BrowserLog { get; private set; }

        /// <summary>What the sign-in code logged, for the failure messages.</summary>
        public LogLines Log { get; } = new LogLines();

        /// <summary>Base64 DER of the identity provider's signing certificate.</summary>
        public string IdentityProviderCertificate { get; private set; }

        /// <summary>
        /// Port 0 lets the OS choose a free loopback port; the listener is stopped at once so the
        /// child process can bind it.
        /// </summary>
        private static int FreePort()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            var port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        private static Process Start(string program, string arguments)
        {
            var exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, program);
            var onWindows = Environment.OSVersion.Platform == PlatformID.Win32NT;
            // Off Windows the .exe runs under mono, with its quoted path as mono's first argument.
            var process = Process.Start(new ProcessStartInfo(onWindows ? exe : "mono", (onWindows ? "" : "\"" + exe + "\" ") + arguments)
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                CreateNoWindow = true,
            });
            // This blocks until the program writes its first line; null means its output closed,
            // for example because it exited.
            var line = process.StandardOutput.ReadLine();
            if (line == null || !line.StartsWith("Listening"))
            {
                process.Kill();
                throw new InvalidOperationException(program + " did not start: " + line);
            }
            // Each stand-in logs its calls; the output is drained so it never blocks on a full pipe.
            Task.Run(() => process.StandardOutput.ReadToEnd());
            return process;
        }

        public void Dispose()
        {
            // Either field may be null when the constructor failed early. The server is stopped
            // before the identity provider.
            foreach (var process in new[] { _server, _identityProvider })
            {
                if (process != null && !process.HasExited)
                    process.Kill();
                process?.Dispose();
            }
            File.Delete(_data);
        }
    }

    public sealed class LogLines : ILoggerFactory, ILogger
    {
        /// <summary>
        /// A concurrent queue is used because log calls may arrive from several threads at once.
        /// </summary>
        private readonly System.Collections.Concurrent.ConcurrentQueue<string> _lines = new System.Collections.Concurrent.ConcurrentQueue<string>();

        public override string ToString() => string.Join(Environment.NewLine, _lines);
        /// <summary>
        /// Every category shares this one logger, and every level is enabled, so all messages are
        /// kept.
        /// </summary>
        public ILogger CreateLogger(string categoryName) => this;
        public void AddProvider(ILoggerProvider provider) { }
        public void Dispose() { }
        /// <summary>
        /// Scopes are not recorded; null is returned as the scope.
        /// </summary>
        public IDisposable BeginScope<TState>(TState state) => null;
        public bool IsEnabled(LogLevel logLevel) => true;
        /// <summary>
        /// Each entry is stored as the level, a colon and the formatted message, with the exception
        /// present only as far as the formatter renders it.
        /// </summary>
        public void Log<TState>(LogLevel logLevel, EventId eventId, TState state, Exception exception, Func<TState, Exception, string> formatter) =>
            _lines.Enqueue(logLevel + ": " + formatter(state, exception));
    }
}
