using Microsoft.Extensions.Caching.Memory;

using System;
using System.Runtime.Caching;
using System.Threading.Tasks;

using MemoryCache = Microsoft.Extensions.Caching.Memory.MemoryCache;

namespace Shared.Objects
{
    /// <summary>
    /// This is the provider the cache manager holds before any registration. Every read, add and
    /// remove throws NotImplementedException, so code that touches the cache before a provider is
    /// registered fails loudly instead of silently missing.
    /// </summary>
    public  class DefaultCache: ICacheProvider
    {
        /// <summary>
        ///     Gets the cache identifier.
        /// </summary>
        /// <value>
        ///     The cache identifier.
        /// </value>
        public Guid CacheId => default(Guid);

        /// <summary>
        ///     Gets the cache.
        /// </summary>
        /// <value>
        ///     The cache.
        /// </value>
        public ObjectCache Cache { get; }

        /// <summary>
        ///     Adds the specified key.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="item">The item.</param>
        /// <param name="absoluteExpiration">The absolute expiration.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public void Add<T>(string key, T item, DateTimeOffset absoluteExpiration, string regionName = null)
        {
            // Throws regardless of the arguments, including a null or empty key; no entry is ever
            // stored.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Adds the specified key.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="item">The item.</param>
        /// <param name="slidingExpiration">The sliding expiration.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public void Add<T>(string key, T item, TimeSpan slidingExpiration, string regionName = null)
        {
            // Throws regardless of the arguments, including a zero or negative sliding expiration;
            // no entry is ever stored.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Adds the specified key.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="item">The item.</param>
        /// <param name="policy">The policy.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public void Add<T>(string key, T item, MemoryCacheEntryOptions policy, string regionName = null)
        {
            // Throws before the policy is looked at, so a null policy makes no difference.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Gets the specified key.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public T Get<T>(string key, string regionName = null)
        {
            // Throws rather than returning default(T), so callers cannot mistake an unconfigured
            // cache for a cache miss.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Gets the or add.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="addItemFactory">The add item factory.</param>
        /// <param name="absoluteExpiration">The absolute expiration.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public T GetOrAdd<T>(string key, Func<T> addItemFactory, DateTimeOffset absoluteExpiration, string regionName = null)
        {
            // Throws before the factory runs, so the factory is never invoked and no value is
            // produced.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Gets or add.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="addItemFactory">The add item factory.</param>
        /// <param name="slidingExpiration">The sliding expiration.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public T GetOrAdd<T>(string key, Func<T> addItemFactory, TimeSpan slidingExpiration, string regionName = null)
        {
            // Throws before the factory runs; the sliding window is never applied.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Gets or add.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="addItemFactory">The add item factory.</param>
        /// <param name="policy">The policy.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public T GetOrAdd<T>(string key, Func<T> addItemFactory, MemoryCacheEntryOptions policy, string regionName = null)
        {
            // Throws before the factory runs; every synchronous GetOrAdd overload ends in the same
            // exception.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Gets or add asynchronous.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="addItemFactory">The add item factory.</param>
        /// <param name="policy">The policy.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public Task<T> GetOrAddAsync<T>(string key, Func<Task<T>> addItemFactory, MemoryCacheEntryOptions policy, string regionName = null)
        {
            // Throws synchronously at the call, not inside the returned task, so awaiting code
            // sees the exception before any task exists.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Gets or add asynchronous.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="addItemFactory">The add item factory.</param>
        /// <param name="expires">The expires.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public Task<T> GetOrAddAsync<T>(string key, Func<Task<T>> addItemFactory, DateTimeOffset expires, string regionName = null)
        {
            // Throws synchronously at the call before any task is created; the expiry value is
            // never read.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Gets or add asynchronous.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="addItemFactory">The add item factory.</param>
        /// <param name="slidingExpiration">The sliding expiration.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public Task<T> GetOrAddAsync<T>(string key, Func<Task<T>> addItemFactory, TimeSpan slidingExpiration, string regionName = null)
        {
            // Throws synchronously at the call before any task is created; the factory is never
            // started.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Gets the asynchronous.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public Task<T> GetAsync<T>(string key, string regionName = null)
        {
            // Throws synchronously at the call rather than returning a faulted or default-valued
            // task.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        ///     Removes the specified key.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <exception cref="System.NotImplementedException">
        ///     DefaultProvider is registerd with
        ///     CacheProvider. Please register it with appropriate CacheProvider.
        /// </exception>
        public void Remove<T>(string key, string regionName = null)
        {
            // Throws even when nothing would be removed, so removal is never a silent no-op here.
            throw new NotImplementedException("DefaultProvider is registerd with CacheProvider. Please register it with appropriate CacheProvider.");
        }

        /// <summary>
        /// Unlike every other member, this one does nothing and does not throw, so refreshing
        /// through the default provider quietly succeeds and caches nothing.
        /// </summary>
        public void RefreshNow<T>(T info, string key, Func<T> addItemFactory, MemoryCacheEntryOptions policy) { }
    }
}
