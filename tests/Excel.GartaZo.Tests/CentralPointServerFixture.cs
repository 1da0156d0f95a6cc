using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading.Tasks;
using Excel.GartaZo;

namespace Excel.GartaZo.Tests
{
    /// <summary>
    /// Runs the central point server stand-in on a free port of 127.0.0.1 (under Mono off Windows)
    /// and points the GartaZo clients at it.
    /// </summary>
    public sealed class CentralPointServerFixture : IDisposable
    {
        private readonly Process _server;

        public CentralPointServerFixture()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            var port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();

            var exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CentralPointServer.exe");
            var onWindows = Environment.OSVersion.Platform == PlatformID.Win32NT;
            _server = Process.Start(new ProcessStartInfo(onWindows ? exe : "mono", (onWindows ? "" : "\"" + exe + "\" ") + port)
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                CreateNoWindow = true,
            });
            var line = _server.StandardOutput.ReadLine();
            if (line == null || !line.StartsWith("Listening"))
            {
                Dispose();
                throw new InvalidOperationException("The server stand-in did not start: " + line);
            }
            // The server logs each call; its output is drained so it never blocks on a full pipe.
            Task.Run(() => _server.StandardOutput.ReadToEnd());

            GartaZosConfiguration.SetWebServerUrl($"http://127.0.0.1:{port}/");
        }

        public void Dispose()
        {
            if (!_server.HasExited)
                _server.Kill();
            _server.Dispose();
        }
    }
}
