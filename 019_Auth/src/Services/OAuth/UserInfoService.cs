using Auth.CacheProvider;
using Auth.Models.Exceptions;
using IdentityModel.Client;
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;
using static Auth.Models.Guard;

namespace Auth.Services.OAuth
{
    /// <summary>
    /// Service to get user informations.
    /// </summary>
    public static class UserInfoService
    {
        /// <summary>
        /// Gets the users informations.
        /// </summary>
        /// <param name="userInfoEndpoint">The user info endpoint.</param>
        /// <param name="accessToken">The access token.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>A list of claims types and values corresponding to the users info.</returns>
        public static async Task<IEnumerable<Claim>> GetUserInfoAsync(string userInfoEndpoint,
                                                                                string accessToken,
                                                                                CancellationToken cancellationToken = default)
        {
            cancellationToken.ThrowIfCancellationRequested();

            GuardNotEmpty(userInfoEndpoint,
                          "The user info endpoint must be specified for an OAuth 2.0 GetUserInfo.");
            GuardNotEmpty(accessToken,
                          "The access token must be specified for an OAuth 2.0 GetUserInfo.");

            var httpClient = HttpClientCacheProvider.GetClient(userInfoEndpoint);

            using (var userInfoRequest = new UserInfoRequest
            {
                Address = userInfoEndpoint,
                Token = accessToken,
            })
            {
                var result = await httpClient.GetUserInfoAsync(userInfoRequest, cancellationToken);
                if (result.IsError)
                {
                    throw new UserInfoResponseException(result.Error);
                }

                return result.Claims;
            }
        }
    }
}
