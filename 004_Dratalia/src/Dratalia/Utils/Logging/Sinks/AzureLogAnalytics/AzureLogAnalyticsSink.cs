/*
 * Sends Serilog event batches to an Azure Monitor data collection rule stream over HTTPS,
 * authenticated with an OAuth client-credentials bearer token. EmitBatchAsync gets a cached token
 * from GetAccessTokenAsync, turns the batch into a JSON array in which each element pairs a UTC
 * TimeGenerated with the event's rendered compact JSON, and posts it. The token string and its
 * expiry ticks are shared state: reads use Volatile and Interlocked, and refreshes are serialized
 * by a one-slot semaphore with a double check. A 401 clears the token only if it is still the one
 * that was sent, and any non-success status throws.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http.Headers;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using Serilog.Core;
using Serilog.Events;
using Serilog.Formatting.Compact;
using System.Text.Json;
using System.Net.Http;

namespace Dratalia.Utils.Logging.Sinks.AzureLogAnalytics;

internal sealed class AzureLogAnalyticsSink : IBatchedLogEventSink, IDisposable
{
    private const string SCOPE = "https://monitor.azure.com//.default";
    /// <summary>
    /// Tokens are treated as expired five minutes early, so one is refreshed before it can lapse
    /// during a request.
    /// </summary>
    private static readonly TimeSpan _tokenRefreshSkew = TimeSpan.FromMinutes(5);

    private readonly LoggerCredential _loggerCredential;
    private readonly RenderedCompactJsonFormatter _formatter;
    private readonly HttpClient _httpClient;
    /// <summary>
    /// Only a client created by the constructor is disposed; a client passed in stays owned by the
    /// caller.
    /// </summary>
    private readonly bool _disposeHttpClient;
    private readonly Uri _loggerUri;
    private readonly Uri _tokenUri;
    private string? _accessToken;
    /// <summary>
    /// Expiry is kept as UTC ticks in a long so Interlocked can read and write it atomically; 0
    /// marks a cleared token.
    /// </summary>
    private long _accessTokenExpiresAtUtcTicks;
    /// <summary>
    /// A SemaphoreSlim is used instead of lock because the refresh awaits HTTP calls while holding
    /// it.
    /// </summary>
    private readonly SemaphoreSlim _tokenRefreshLock = new(1, 1);

    internal AzureLogAnalyticsSink(LoggerCredential loggerCredential, HttpClient? httpClient = null)
    {
        _loggerCredential = loggerCredential;
        // Validation runs before the URIs are built, which is what lets CreateLoggerUri and
        // CreateTokenUri use the values with the null-forgiving operator.
        ValidateCredentials(_loggerCredential);

        _formatter = new RenderedCompactJsonFormatter();

        _httpClient = httpClient ?? new HttpClient();
        _disposeHttpClient = httpClient is null;
        _loggerUri = CreateLoggerUri(_loggerCredential);
        _tokenUri = CreateTokenUri(_loggerCredential.TenantId);
    }

    public async Task EmitBatchAsync(IReadOnlyCollection<LogEvent> batch)
    {
        string accessToken = await GetAccessTokenAsync();
        using var response = await PostBatchAsync(batch, accessToken);

        // Clearing the token only affects later batches; this batch still fails through the check
        // below.
        if (response.StatusCode == HttpStatusCode.Unauthorized)
        {
            InvalidateAccessToken(accessToken);
        }

        // The HttpRequestException propagates to whoever called EmitBatchAsync.
        await ThrowIfUnsuccessfulAsync(response, "ingestion");
    }

    private async Task<HttpResponseMessage> PostBatchAsync(IReadOnlyCollection<LogEvent> batch, string accessToken)
    {
        // Select is lazy, so each event is formatted during string.Join below, each into its own
        // StringWriter.
        IEnumerable<string> events = batch.Select(logEvent =>
        {
            using var json = new StringWriter();
            _formatter.Format(logEvent, json);
            // The formatter output is already JSON and is inserted raw; an event stamped 12:00 at
            // offset +02:00 gets TimeGenerated 10:00 UTC in round-trip format with a Z suffix.
            return $$"""{"TimeGenerated":"{{logEvent.Timestamp.UtcDateTime:O}}","Event":{{json}}}""";
        });
        // A collection with no events produces the body "[]".
        string jsonContent = "[" + string.Join(",", events) + "]";

        // Content and request are disposed when this method returns; the response is returned
        // undisposed and EmitBatchAsync owns it.
        using var content = new StringContent(jsonContent, Encoding.UTF8, "application/json");
        using var request = new HttpRequestMessage(HttpMethod.Post, _loggerUri)
        {
            Content = content
        };

        request.Headers.Authorization = new AuthenticationHeaderValue("Bearer", accessToken);

        return await _httpClient.SendAsync(request);
    }

    /// <summary>
    /// Nothing is sent and no token is fetched when a batch is empty.
    /// </summary>
    public Task OnEmptyBatchAsync()
    {
        return Task.CompletedTask;
    }

    public void Dispose()
    {
        _tokenRefreshLock.Dispose();
        if (_disposeHttpClient)
        {
            _httpClient.Dispose();
        }
    }

    /// <summary>
    /// The first check skips the semaphore on the common path; the second check inside it stops
    /// callers that queued behind a refresh from refreshing again.
    /// </summary>
    private async Task<string> GetAccessTokenAsync()
    {
        if (HasValidAccessToken())
        {
            return _accessToken!;
        }

        await _tokenRefreshLock.WaitAsync();
        try
        {
            if (!HasValidAccessToken())
            {
                await RefreshAccessTokenAsync();
            }

            return _accessToken!;
        }
        finally
        {
            _tokenRefreshLock.Release();
        }
    }

    private async Task RefreshAccessTokenAsync()
    {
        using var content = new FormUrlEncodedContent(new[]
        {
            new KeyValuePair<string, string>("client_id", _loggerCredential.ClientId),
            new KeyValuePair<string, string>("scope", SCOPE),
            new KeyValuePair<string, string>("client_secret", _loggerCredential.ClientSecret),
            new KeyValuePair<string, string>("grant_type", "client_credentials")
        });

        using var response = await _httpClient.PostAsync(_tokenUri, content);
        // A failed token request throws before the body is parsed.
        await ThrowIfUnsuccessfulAsync(response, "authentication");

        using JsonDocument document = JsonDocument.Parse(await response.Content.ReadAsStringAsync());
        // GetProperty throws KeyNotFoundException if the response has no access_token.
        string? accessToken = document.RootElement.GetProperty("access_token").GetString();
        if (string.IsNullOrWhiteSpace(accessToken))
        {
            throw new InvalidOperationException("Azure authentication response does not contain an access token.");
        }

        // ToString accepts expires_in as a JSON number or string; 3599 gives an expiry 3599
        // seconds ahead, which HasValidAccessToken treats as valid for about 55 minutes. A
        // lifetime of 300 seconds or less is stored but never passes that check, so each batch
        // refreshes.
        if (!document.RootElement.TryGetProperty("expires_in", out JsonElement expiresInElement) ||
            !int.TryParse(expiresInElement.ToString(), out int expiresIn) ||
            expiresIn <= 0)
        {
            throw new InvalidOperationException("Azure authentication response does not contain a valid token expiration.");
        }

        _accessToken = accessToken;
        Interlocked.Exchange(ref _accessTokenExpiresAtUtcTicks, DateTime.UtcNow.AddSeconds(expiresIn).Ticks);
    }

    private bool HasValidAccessToken()
    {
        string? accessToken = Volatile.Read(ref _accessToken);
        // The stored expiry must lie beyond now plus the skew for the token to count.
        long expiresAtUtcTicks = DateTime.UtcNow.Add(_tokenRefreshSkew).Ticks;
        return !string.IsNullOrWhiteSpace(accessToken) &&
            Interlocked.Read(ref _accessTokenExpiresAtUtcTicks) > expiresAtUtcTicks;
    }

    private void InvalidateAccessToken(string accessToken)
    {
        // Ordinal comparison with the token that got the 401; if another thread has already stored
        // a new token, it is kept.
        if (!string.Equals(Volatile.Read(ref _accessToken), accessToken, StringComparison.Ordinal))
        {
            return;
        }

        Volatile.Write(ref _accessToken, null);
        // Zero ticks is always earlier than now, so the next call refreshes even before the null
        // is observed.
        Interlocked.Exchange(ref _accessTokenExpiresAtUtcTicks, 0);
    }

    private static async Task ThrowIfUnsuccessfulAsync(HttpResponseMessage response, string operation)
    {
        if (response.IsSuccessStatusCode)
        {
            return;
        }

        string responseString = await response.Content.ReadAsStringAsync();
        // The message carries the reason phrase and the response body to help diagnose rejected
        // requests.
        throw new HttpRequestException($"Azure Log Analytics {operation} failed. Reason: {response.ReasonPhrase}. Response content: {responseString}");
    }

    private static Uri CreateLoggerUri(LoggerCredential loggerCredential)
    {
        // Only an absolute URI with the https scheme is accepted.
        if (!Uri.TryCreate(loggerCredential.Endpoint, UriKind.Absolute, out Uri? endpoint) ||
            endpoint.Scheme != Uri.UriSchemeHttps)
        {
            throw new ArgumentException("The Azure Log Analytics endpoint must be an absolute HTTPS URI.", nameof(loggerCredential));
        }

        // Both identifiers are escaped so reserved characters cannot change the path.
        string relativeUrl = $"dataCollectionRules/{Uri.EscapeDataString(loggerCredential.ImmutableId!)}/streams/{Uri.EscapeDataString(loggerCredential.StreamName!)}?api-version=2023-01-01";

        // GetLeftPart keeps only scheme, host and port, so any path or query in Endpoint is
        // dropped before the stream path is appended.
        return new Uri(new Uri(endpoint.GetLeftPart(UriPartial.Authority)), relativeUrl);
    }

    private static Uri CreateTokenUri(string tenantId)
    {
        // The tenant id is escaped into the path of the tenant's OAuth v2 token endpoint.
        return new Uri($"https://login.microsoftonline.com/{Uri.EscapeDataString(tenantId)}/oauth2/v2.0/token");
    }

    /// <summary>
    /// All six values are required; null, empty or whitespace in any one throws.
    /// </summary>
    private static void ValidateCredentials(LoggerCredential loggerCredential)
    {
        if (string.IsNullOrWhiteSpace(loggerCredential.Endpoint) ||
            string.IsNullOrWhiteSpace(loggerCredential.ImmutableId) ||
            string.IsNullOrWhiteSpace(loggerCredential.StreamName) ||
            string.IsNullOrWhiteSpace(loggerCredential.TenantId) ||
            string.IsNullOrWhiteSpace(loggerCredential.ClientId) ||
            string.IsNullOrWhiteSpace(loggerCredential.ClientSecret))
        {
            throw new ArgumentException("Azure Log Analytics credentials must contain all required values.", nameof(loggerCredential));
        }
    }
}
