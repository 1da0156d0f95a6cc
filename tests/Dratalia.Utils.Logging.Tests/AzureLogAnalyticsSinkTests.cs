/*
 * Drives the Azure Log Analytics Serilog sink through a recording HttpMessageHandler. The sink
 * first gets an OAuth client-credentials token, then posts the log batch to the data collection
 * rule stream with that token as bearer.
 */
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Text;
using System.Text.Json;
using System.Threading;
using System.Threading.Tasks;
using Dratalia.Utils.Logging.Sinks.AzureLogAnalytics;
using Serilog;
using Xunit;

namespace Dratalia.Utils.Logging.Tests
{
    public class AzureLogAnalyticsSinkTests
    {
        /// <summary>
        /// Answers each call locally: a token-endpoint path gets a token with a one-hour expiry,
        /// and any other path gets a 204 with no body. Each request is kept together with its body,
        /// read as a string when it is sent.
        /// </summary>
        private sealed class RecordingHandler : HttpMessageHandler
        {
            public readonly List<(HttpRequestMessage Request, string Body)> Requests = new();

            protected override async Task<HttpResponseMessage> SendAsync(HttpRequestMessage request, CancellationToken cancellationToken)
            {
                Requests.Add((request, await request.Content.ReadAsStringAsync()));
                // Only the path suffix is matched, so the host, login.microsoftonline.com here,
                // does not matter.
                if (request.RequestUri.AbsolutePath.EndsWith("/oauth2/v2.0/token"))
                {
                    return new HttpResponseMessage(HttpStatusCode.OK)
                    {
                        Content = new StringContent("{\"access_token\":\"tok-1\",\"expires_in\":3600}", Encoding.UTF8, "application/json")
                    };
                }

                return new HttpResponseMessage(HttpStatusCode.NoContent);
            }
        }

        [Fact]
        public void BatchIsPostedWithBearerTokenFromTokenRequest()
        {
            var handler = new RecordingHandler();
            var credential = new LoggerCredential
            {
                Endpoint = "https://localhost/",
                ImmutableId = "dcr-123",
                StreamName = "Custom-Logs",
                TenantId = "tenant-1",
                ClientId = "client-1",
                ClientSecret = "secret-1"
            };

            using (var httpClient = new HttpClient(handler))
            {
                // Leaving this using disposes the logger, and the asserted count below shows the
                // pending batch has been sent by then.
                using (var logger = new LoggerConfiguration().WriteTo.AzureLogAnalytics(credential, httpClient: httpClient).CreateLogger())
                {
                    logger.Information("Hello {Name}", "World");
                }

                Assert.Equal(2, handler.Requests.Count);

                var (tokenRequest, tokenBody) = handler.Requests[0];
                Assert.Equal(HttpMethod.Post, tokenRequest.Method);
                // The token URL is built from TenantId; the form body carries the client id and
                // secret.
                Assert.Equal("https://login.microsoftonline.com/tenant-1/oauth2/v2.0/token", tokenRequest.RequestUri.ToString());
                Assert.Contains("grant_type=client_credentials", tokenBody);
                Assert.Contains("client_id=client-1", tokenBody);
                Assert.Contains("client_secret=secret-1", tokenBody);

                var (postRequest, postBody) = handler.Requests[1];
                Assert.Equal(HttpMethod.Post, postRequest.Method);
                // The post URL joins Endpoint, ImmutableId and StreamName, in that order.
                Assert.Equal("https://localhost/dataCollectionRules/dcr-123/streams/Custom-Logs?api-version=2023-01-01", postRequest.RequestUri.ToString());
                Assert.Equal("Bearer", postRequest.Headers.Authorization.Scheme);
                // The bearer value is the access_token from the handler's token reply.
                Assert.Equal("tok-1", postRequest.Headers.Authorization.Parameter);

                using (JsonDocument document = JsonDocument.Parse(postBody))
                {
                    JsonElement entry = Assert.Single(document.RootElement.EnumerateArray());
                    Assert.EndsWith("Z", entry.GetProperty("TimeGenerated").GetString());
                    // The body is a JSON array with one entry for the one event. The string
                    // property is rendered in quotes inside the message, and TimeGenerated is UTC,
                    // ending in Z.
                    Assert.Equal("Hello \"World\"", entry.GetProperty("Event").GetProperty("@m").GetString());
                }
            }
        }
    }
}
