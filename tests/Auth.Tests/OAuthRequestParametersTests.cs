/*
 * Checks that an authorization request built from an identity service's defaults carries a PKCE
 * S256 challenge and the flow's identifiers. The test builds the parameters, registers them with a
 * new AuthFlow to get a request, and asks AuthorizationService for the endpoint URL. It then
 * parses the URL's query and compares each parameter with values recomputed from, or read off, the
 * parameters, the flow and the request.
 */
using System;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using Auth.Models;
using Auth.Models.Flow.RequestParameters;
using Auth.Services.OAuth;
using Xunit;

namespace Auth.Tests
{
    public class OAuthRequestParametersTests
    {
        [Fact]
        public void AuthorizeUrlCarriesS256ChallengeOfVerifierAndFlowState()
        {
            // With MaxAgeEnabled set and a delay of 300, the query is expected to carry
            // max_age=300.
            var parameters = OAuthRequestParameters.FromIdentityDefault(new IdentityService
            {
                AuthorizationEndpoint = "http://127.0.0.1:5000/authorize",
                TokenEndpoint = "http://127.0.0.1:5000/token",
                ClientId = "client",
                ClientSecret = "secret",
                RedirectUri = "http://localhost:5001/callback",
                MaxAgeEnabled = true,
                MaxAgeDelay = 300
            });
            var flow = new AuthFlow();
            var request = flow.AddRequest(parameters);

            string url = AuthorizationService.GetAuthorizationEndpointRequestUrl(request);

            // Each pair is split at '=' and its value is unescaped; a repeated key would make
            // ToDictionary throw.
            var query = new Uri(url).Query.TrimStart('?').Split('&')
                .Select(p => p.Split('='))
                .ToDictionary(p => p[0], p => Uri.UnescapeDataString(p[1]));
            string expectedChallenge;
            using (var sha = SHA256.Create())
            {
                // Recomputes the challenge as unpadded base64url of the SHA-256 of the verifier's
                // ASCII bytes, which is the S256 transform of RFC 7636.
                expectedChallenge = Convert.ToBase64String(sha.ComputeHash(Encoding.ASCII.GetBytes(parameters.CodeVerifier)))
                    .TrimEnd('=').Replace('+', '-').Replace('/', '_');
            }
            // RFC 7636 allows verifiers of 43 to 128 characters.
            Assert.InRange(parameters.CodeVerifier.Length, 43, 128);
            Assert.Equal(expectedChallenge, query["code_challenge"]);
            Assert.Equal("S256", query["code_challenge_method"]);
            // Only the derived challenge may appear in the URL, never the verifier itself.
            Assert.False(query.ContainsKey("code_verifier"));
            Assert.Equal(flow.Id, query["state"]);
            Assert.Equal(request.Nonce, query["nonce"]);
            Assert.Equal("code", query["response_type"]);
            Assert.Equal("openid", query["scope"]);
            Assert.Equal("client", query["client_id"]);
            Assert.Equal("300", query["max_age"]);
        }
    }
}
