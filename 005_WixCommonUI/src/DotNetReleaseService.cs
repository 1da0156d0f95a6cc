/*
 * Fetches the public release metadata for a .NET major version and turns its latest-release field
 * into a hosting bundle download URL. GetDownloadUrlAsync performs the HTTP fetch and passes the
 * body to ParseHostingBundleUrl, which fills the installer URL template with that version. Each
 * failure path logs at verbose level and returns null, so the only result a caller must handle
 * besides a URL is null.
 */
using System;
using System.Globalization;
using System.Text;
using System.Text.Json;
using System.Threading.Tasks;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    /// <summary>
    /// Queries the .NET release metadata (releases.json of the given major version)
    /// to resolve the latest hosting bundle installer URL at runtime.
    /// </summary>
    internal sealed class DotNetReleaseService
    {
        /// <summary>
        /// Covers the whole metadata request, so a slow or offline network gives up after five
        /// seconds.
        /// </summary>
        private const int HTTP_TIMEOUT_SECONDS = 5;
        private static readonly string _releasesJsonUrlTemplate =
            "https://dotnetcli.blob.core.windows.net/dotnet/release-metadata/{0}/releases.json";
        private static readonly string _hostingBundleUrlTemplate =
            "https://builds.dotnet.microsoft.com/dotnet/aspnetcore/Runtime/{0}/dotnet-hosting-{0}-win.exe";

        private readonly IEngine _engine;
        private readonly string _releasesJsonUrl;

        internal DotNetReleaseService(IEngine engine, string dotNetMajorVersion)
        {
            _engine = engine;
            // Example: major version 10.0 gives .../release-metadata/10.0/releases.json; the
            // invariant culture keeps the formatting independent of the user's locale.
            _releasesJsonUrl = string.Format(
                CultureInfo.InvariantCulture, _releasesJsonUrlTemplate, dotNetMajorVersion);
        }

        /// <summary>
        /// Returns the direct hosting bundle download URL for the latest .NET release,
        /// or <c>null</c> if the check fails for any reason (no internet, parse error, etc.).
        /// </summary>
        public async Task<string?> GetDownloadUrlAsync()
        {
            try
            {
                using var client = new System.Net.Http.HttpClient();
                client.Timeout = TimeSpan.FromSeconds(HTTP_TIMEOUT_SECONDS);

                _engine.LogVerbose($"DotNetReleaseService: fetching release metadata from {_releasesJsonUrl}");

                string releasesJson;
                try
                {
                    releasesJson = await client.GetStringAsync(_releasesJsonUrl);
                }
                catch (System.Net.Http.HttpRequestException ex)
                {
                    _engine.LogVerbose($"DotNetReleaseService: HTTP error fetching release metadata — {ex.Message}");
                    return null;
                }
                catch (TaskCanceledException)
                {
                    _engine.LogVerbose($"DotNetReleaseService: request timed out after {HTTP_TIMEOUT_SECONDS}s.");
                    return null;
                }

                return this.ParseHostingBundleUrl(releasesJson);
            }
            catch (Exception ex)
            {
                _engine.LogVerbose($"DotNetReleaseService: unexpected error querying release metadata — {ex.Message}");
                return null;
            }
        }

        private string? ParseHostingBundleUrl(string json)
        {
            try
            {
                using JsonDocument doc = JsonDocument.Parse(json);

                // Only the top-level latest-release field is read; the rest of the document is
                // ignored.
                if (!doc.RootElement.TryGetProperty("latest-release", out JsonElement versionEl))
                {
                    _engine.LogVerbose("DotNetReleaseService: 'latest-release' property not found in releases JSON.");
                    return null;
                }

                var version = versionEl.GetString();
                if (string.IsNullOrWhiteSpace(version))
                {
                    _engine.LogVerbose("DotNetReleaseService: 'latest-release' value is empty.");
                    return null;
                }

                // Example: a latest-release of V yields
                // .../aspnetcore/Runtime/V/dotnet-hosting-V-win.exe, with the version filling both
                // placeholders.
                var url = string.Format(CultureInfo.InvariantCulture, _hostingBundleUrlTemplate, version);
                _engine.LogVerbose($"DotNetReleaseService: resolved hosting bundle URL → {url}");
                return url;
            }
            catch (JsonException ex)
            {
                _engine.LogVerbose($"DotNetReleaseService: failed to parse releases JSON — {ex.Message}");
                return null;
            }
        }
    }
}
