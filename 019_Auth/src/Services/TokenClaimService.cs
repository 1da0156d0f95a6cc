using Auth.Models;
using System;
using System.Collections.Generic;
using System.IdentityModel.Tokens.Jwt;
using System.Linq;
using System.Security.Claims;

namespace Auth.Services
{
    public static class TokenClaimService
    {
        /// <summary>
        /// Decodes a JWT and returns an <see cref="IEnumerable{Claim}"/> includes all the claims in the token.
        /// </summary>
        /// <param name="idToken">The JWT token to decode from.</param>
        /// <returns>The claims.</returns>
        public static IEnumerable<Claim> DecodeJwtToken(string idToken)
        {
            Guard.GuardNotEmpty(idToken, "The idToken to decode is mandatory");

            var dictionary = new JwtSecurityTokenHandler();
            dictionary.InboundClaimTypeMap.Clear();
            return dictionary.ReadJwtToken(idToken).Claims.ToList();
        }

        /// <summary>
        /// Merges the claims from the JWT and form the user info request.
        /// </summary>
        /// <param name="jwtClaims">The claims from the JWT</param>
        /// <param name="userClaims">The claims from the user info request.</param>
        /// <returns>The merged <see cref="IEnumerable{Claim}"/>.</returns>
        public static IEnumerable<Claim> MergeClaims(IEnumerable<Claim> jwtClaims, IEnumerable<Claim> userClaims)
        {
            Guard.GuardNotNull(jwtClaims, "The list of jwtToken should not be null.");
            Guard.GuardNotNull(userClaims, "The list of userClaims should not be null.");
            

            var claims = new Dictionary<string, Claim>();
            
            foreach (var claim in jwtClaims)
            {
                // Identity3Server does not always emit claims types correctly so we get duplicates.  Takethefirstone .
                if (!claims.ContainsKey(claim.Type))
                {
                    claims[claim.Type] = claim;
                }
            }            
            foreach (var claim in userClaims)
            {
                claims[claim.Type] = claim;
            }

            return claims.Values;
        }
    }
}
