using System.Threading.Tasks;
using Auth.Models;

namespace Auth.Interfaces.Authr.WebApp.Services
{
    /// <summary>
    /// interface to access cache of the AuthFlow
    /// </summary>
    public interface IAuthFlowCacheProvider
    {
        /// <summary>
        /// Gets the authentication flow asynchronous using the specified reference.
        /// </summary>
        /// <param name="reference">The reference of the flow.</param>
        /// <returns>The authentication flow.</returns>
        Task<AuthFlow> GetAuthFlowAsync(string reference);


        /// <summary>
        /// Sets the authentication flow asynchronous.
        /// </summary>
        /// <param name="reference">The reference of the flow.</param>
        /// <param name="flow">The flow to put in the cache.</param>
        /// <returns></returns>
        Task SetAuthFlowAsync(string reference, AuthFlow flow);


        /// <summary>
        /// Removes an <see cref="AuthFlow"/> asynchronous.
        /// </summary>
        /// <param name="reference">The reference of the flow.</param>
        /// <returns></returns>
        Task RemoveAuthFlowAsync(string reference);


    }
}
