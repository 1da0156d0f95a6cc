using static Auth.Models.Guard;
using LazyCache;
using System.Net.Http;
using System;
using Microsoft.Extensions.Caching.Memory;

namespace Auth.CacheProvider
{
    /// <summary>
    /// HttpClient Cache Provider using HttpClient factory.
    /// </summary>
    public static class HttpClientCacheProvider
    {
        /// <summary>
        /// Gets the <see cref="HttpClient"/> from cache, or add one if it's missing.
        /// </summary>
        /// <param name="domain">The domain of the URI.</param>
        /// <returns>The <see cref="HttpClient"/> in cache for the domain.</returns>
        public static HttpClient GetClient(string domain)
        {
            GuardNotEmpty(domain, "The domain is required to get/add an element.");

            var host = GetDomain(domain);

            //Closing http connetions to avoid exception
            var options = new MemoryCacheEntryOptions()
                            .RegisterPostEvictionCallback(
                             (keyObj, value, reason, state) =>
                             {
                                 if (value.GetType() == typeof(HttpClient))
                                 {
                                     ((HttpClient)value).Dispose();
                                 }
                             });

            options.AbsoluteExpiration = DateTimeOffset.Now.AddDays(1);
            return InMemoryLazyCache.Cache.GetOrAdd(host, () => new HttpClient(), options);
        }


        private static string GetDomain(string uri)
        {
            try
            {
                var url = new Uri(uri);
                return url.Host;
            }
            catch (UriFormatException)
            {
                return uri;
            }
        }
    }
}
