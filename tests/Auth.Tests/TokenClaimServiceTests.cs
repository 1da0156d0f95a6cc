/*
 * Builds an unsigned JWT by hand, then checks that TokenClaimService decodes its payload into
 * claims and merges them with user-info claims. For a claim type present on both sides, the
 * user-info value is expected to win, and claims found on only one side are kept.
 */
using System;
using System.Linq;
using System.Security.Claims;
using System.Text;
using Auth.Services;
using Xunit;

namespace Auth.Tests
{
    public class TokenClaimServiceTests
    {
        /// <summary>
        /// JWT segments are base64url without '=' padding, so the standard Base64 output is trimmed
        /// and its '+' and '/' are swapped.
        /// </summary>
        private static string B64Url(string json) =>
            Convert.ToBase64String(Encoding.UTF8.GetBytes(json)).TrimEnd('=').Replace('+', '-').Replace('/', '_');

        [Fact]
        public void IdTokenClaimsAreDecodedAndUserInfoWinsOnMerge()
        {
            // Unsigned token: the service only reads it.
            string idToken = B64Url("{\"alg\":\"none\",\"typ\":\"JWT\"}") + "." +
                             B64Url("{\"sub\":\"u-1\",\"email\":\"old@example.com\",\"amr\":[\"pwd\",\"mfa\"]}") + ".";

            var tokenClaims = TokenClaimService.DecodeJwtToken(idToken).ToList();
            // Claim types stay as the provider wrote them (no mapping to long URIs).
            Assert.Contains(tokenClaims, c => c.Type == "sub" && c.Value == "u-1");
            // The two-element amr array yields one claim per element.
            Assert.Equal(2, tokenClaims.Count(c => c.Type == "amr"));

            var merged = TokenClaimService.MergeClaims(tokenClaims,
                new[] { new Claim("email", "user@example.com"), new Claim("name", "User") }).ToList();

            Assert.Equal("user@example.com", merged.Single(c => c.Type == "email").Value);
            // The merge is expected to reduce the two amr claims to one, holding the first value,
            // pwd.
            Assert.Equal("pwd", merged.Single(c => c.Type == "amr").Value);
            Assert.Equal("u-1", merged.Single(c => c.Type == "sub").Value);
            Assert.Equal("User", merged.Single(c => c.Type == "name").Value);
        }
    }
}
