/*
 * Fetches an OpenID Connect discovery document through the per-host cached HttpClient and copies
 * its issuer and endpoints into a new IdentityService. Both methods throw on cancellation or an
 * empty URI before their try block. Every later failure becomes a null result, so callers must
 * check for null.
 */
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using Auth.CacheProvider;
using Auth.Models;
using Auth.Models.Exceptions;
using IdentityModel.Client;
using static Auth.Models.Guard;

namespace Auth.Services.OAuth
{
    public static class DiscoveryService
    {
        /// <summary>
        /// Gets the discovery document from the specified discovery document URI.      
        /// </summary>
        /// <param name="discoveryDocumentUri">The discovery document URI.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The discovery document if request is successful</returns>
        public static async Task<DiscoveryDocumentResponse> GetDiscoveryAsync(string discoveryDocumentUri, CancellationToken cancellationToken = default)
        {
            cancellationToken.ThrowIfCancellationRequested();

            GuardNotEmpty(discoveryDocumentUri,
                          "The discovery endpoint must be specified while trying to get the information from it.");

            try
            {
                var httpClient = HttpClientCacheProvider.GetClient(discoveryDocumentUri);

                // ValidateEndpoints is turned off, so IdentityModel's discovery policy does not
                // reject a document whose endpoints lie outside the authority.
                using (var disco = new DiscoveryDocumentRequest
                {
                    Address = discoveryDocumentUri,
                    Policy =
                    {
                        ValidateEndpoints = false
                    }
                })
                {
                    var result = await httpClient.GetDiscoveryDocumentAsync(disco, cancellationToken);
                    if (result.IsError)
                    {
                        // This exception is caught just below, so an error document also comes
                        // back as null. A request cancelled during the await likewise returns null
                        // instead of throwing.
                        throw new DiscoveryDocumentResponseException(result.Error);
                    }

                    return result;
                }
            }
            catch
            {
                return null;
            }
        }

        public static async Task<IdentityService> GetIdentityServiceFromDiscoveryAsync(string discoveryDocumentUri, string name = null, CancellationToken cancellationToken = default)
        {
            cancellationToken.ThrowIfCancellationRequested();

            GuardNotEmpty(discoveryDocumentUri,
                          "The discovery endpoint must be specified while trying to get the information from it.");
            try
            {
                // Each call creates a new GUID id, so two calls for the same URI give two services
                // with different ids.
                IdentityService identityService = new IdentityService
                {
                    Id = System.Guid.NewGuid().ToString(),
                    DiscoveryEndpoint = discoveryDocumentUri                
                };

                var resultDoc = await GetDiscoveryAsync(discoveryDocumentUri, cancellationToken);

                // When GetDiscoveryAsync returns null, this access throws and the catch returns
                // null, the same result as for an error document.
                if (resultDoc.IsError)
                {
                    throw new DiscoveryDocumentResponseException(resultDoc.Error);
                }

                // An explicit name takes priority; otherwise the issuer from the document is used.
                identityService.Name = name ?? resultDoc.Issuer;
                identityService.AuthorizationEndpoint = resultDoc.AuthorizeEndpoint;
                identityService.TokenEndpoint = resultDoc.TokenEndpoint;
                identityService.UserInfosEndpoint = resultDoc.UserInfoEndpoint;

                return identityService;
            }
            catch
            {
                return null;
            }
        }
    }
}
