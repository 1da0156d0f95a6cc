using Auth.Interfaces.Authr.WebApp.Services;
using Auth.Models;
using LazyCache;
using System;
using System.Threading.Tasks;
using static Auth.Models.Guard;

namespace Auth.CacheProvider
{
    /// <summary>
    /// In memory <see cref="AuthFlow"/> Cache provider
    /// </summary>
    /// <seealso cref="IAuthFlowCacheProvider" />
    public class InMemoryAuthFlowCacheProvider : IAuthFlowCacheProvider
    {
        /// <summary>
        /// Gets the authentication flow asynchronous using the specified reference.
        /// </summary>
        /// <param name="reference">The reference of the flow.</param>
        /// <returns>The authentication flow.</returns>
        public Task<AuthFlow> GetAuthFlowAsync(string reference)
        {
            GuardNotEmpty(reference, "The reference of the flow is missing to get an element.");

            if (InMemoryLazyCache.Cache.TryGetValue<AuthFlow>(reference, out AuthFlow value))
            {
                return Task.FromResult(value);
            }
            return Task.FromResult((AuthFlow)null);
        }

        /// <summary>
        /// Sets the authentication flow asynchronous.
        /// </summary>
        /// <param name="reference">The reference of the flow.</param>
        /// <param name="flow">The flow to put in the cache.</param>
        /// <returns></returns>
        public Task SetAuthFlowAsync(string reference, AuthFlow flow)
        {
            GuardNotEmpty(reference, "The reference of the flow is missing to add an element.");
            GuardNotNull(flow, "The flow can't be null while adding an element.");

            InMemoryLazyCache.Cache.Add(reference, flow, new TimeSpan(0, 0, 10, 0));
            return Task.CompletedTask;
        }

        /// <summary>
        /// Removes an <see cref="AuthFlow"/> asynchronous.
        /// </summary>
        /// <param name="reference">The reference of the flow.</param>
        /// <returns></returns>
        public Task RemoveAuthFlowAsync(string reference)
        {
            GuardNotEmpty(reference, "The reference of the flow is missing to remove an element.");

            InMemoryLazyCache.Cache.Remove(reference);
            return Task.CompletedTask;
        }
    }
}
