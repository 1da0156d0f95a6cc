using Microsoft.Extensions.Caching.Memory;
using System;
using System.Runtime.Caching;
using System.Threading.Tasks;

namespace Shared.Objects
{
    /// <summary>
    /// A caching contract over a System.Runtime.Caching ObjectCache. Expiry is given as an absolute
    /// DateTimeOffset, a sliding TimeSpan, or Microsoft.Extensions.Caching MemoryCacheEntryOptions,
    /// which can carry absolute and sliding expiry together. Each Add overwrites an existing entry
    /// for the key. In GetOrAdd and GetOrAddAsync the factory supplies the value only when no entry
    /// exists, and the async factory returns a Task that is awaited. Get, GetAsync and Remove take
    /// no argument of type T, so the caller must always state T explicitly, for example
    /// Remove&lt;Foo&gt;("key"). RefreshNow is the only member without a region name and takes the
    /// current value alongside its factory. Every other member lets the key be scoped by an
    /// optional region name, where null means no region.
    /// </summary>
    public interface ICacheProvider
    {
        /// <summary>
        /// A Guid that tells cache instances apart.
        /// </summary>
        Guid CacheId { get; }

        /// <summary>
        /// The underlying store is exposed, so entries can also be read or written without going
        /// through the typed members. A System.Runtime.Caching MemoryCache rejects non-null region
        /// names, so a region cannot be passed straight through to such a store.
        /// </summary>
        ObjectCache Cache { get; }

        /// <summary>
        /// Adds the specified object to the cache and overwrites an optional existing entry for it.
        /// </summary>
        /// <param name="key">The key to be used as part of a key/value pair for the item.</param>
        /// <param name="item">The object to cache.</param>
        /// <param name="absoluteExpiration">An absolute expiration value</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        void Add<T>(string key, T item, DateTimeOffset absoluteExpiration, string regionName = null);

        /// <summary>
        /// Adds the specified object to the cache and overwrites an optional existing entry for it.
        /// </summary>
        /// <param name="key">The key to be used as part of a key/value pair for the item.</param>
        /// <param name="item">The object to cache.</param>
        /// <param name="slidingExpiration">A sliding expiration time</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        void Add<T>(string key, T item, TimeSpan slidingExpiration, string regionName = null);

        /// <summary>
        /// Adds the specified object to the cache and overwrites an optional existing entry for it.
        /// </summary>
        /// <param name="key">The key to be used as part of a key/value pair for the item.</param>
        /// <param name="item">The object to cache.</param>
        /// <param name="policy">Specifies whether items are evicted based on an absolute or sliding expiration.</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        void Add<T>(
            string key,
            T item,
            MemoryCacheEntryOptions policy,
            string regionName = null);

        /// <summary>
        /// Gets the value with the specified key
        /// </summary>
        /// <param name="key">The key</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        T Get<T>(string key, string regionName = null);

        /// <summary>
        /// Gets the value with the specified key
        /// </summary>
        /// <param name="key">The key</param>
        /// <param name="addItemFactory">A function to add a value if the cache doesen't already contains one</param>
        /// <param name="absoluteExpiration">An absolute expiration value</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        T GetOrAdd<T>(
            string key,
            Func<T> addItemFactory,
            DateTimeOffset absoluteExpiration,
            string regionName = null);

        /// <summary>
        /// Gets the value with the specified key. If it doesn't already exist it will be added using <paramref name="addItemFactory"/>
        /// </summary>
        /// <param name="key">The key</param>
        /// <param name="addItemFactory">A function to add a value if the cache doesen't already contains one</param>
        /// <param name="slidingExpiration">A sliding expiration time. see <see cref="System.Runtime.Caching.CacheItem"/> about sliding expirations</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        T GetOrAdd<T>(
            string key,
            Func<T> addItemFactory,
            TimeSpan slidingExpiration,
            string regionName = null);

        /// <summary>
        /// Gets the value with the specified key. If it doesn't already exist it will be added using <paramref name="addItemFactory"/>
        /// </summary>
        /// <param name="key">The key</param>
        /// <param name="addItemFactory">A function to add a value if the cache doesen't already contains one</param>
        /// <param name="policy">Specifies whether items are evicted based on an absolute or sliding expiration.</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        T GetOrAdd<T>(
            string key,
            Func<T> addItemFactory,
            MemoryCacheEntryOptions policy,
            string regionName = null);

        /// <summary>
        /// Gets the value with the specified key. If it doesn't already exist it will be added using <paramref name="addItemFactory"/>
        /// </summary>
        /// <param name="key">The key</param>
        /// <param name="addItemFactory">A function to add a value if the cache doesen't already contains one</param>
        /// <param name="policy">Specifies whether items are evicted based on an absolute or sliding expiration.</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        Task<T> GetOrAddAsync<T>(
            string key,
            Func<Task<T>> addItemFactory,
            MemoryCacheEntryOptions policy,
            string regionName = null);

        /// <summary>
        /// Gets the value with the specified key. If it doesn't already exist it will be added using <paramref name="addItemFactory"/>
        /// </summary>
        /// <param name="key">The key</param>
        /// <param name="addItemFactory">A function to add a value if the cache doesen't already contains one</param>
        /// <param name="expires">An absolute expiration value</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        Task<T> GetOrAddAsync<T>(
            string key,
            Func<Task<T>> addItemFactory,
            DateTimeOffset expires,
            string regionName = null);

        /// <summary>
        /// Gets the value with the specified key. If it doesn't already exist it will be added using <paramref name="addItemFactory"/>
        /// </summary>
        /// <param name="key">The key</param>
        /// <param name="addItemFactory">A function to add a value if the cache doesen't already contains one</param>
        /// <param name="slidingExpiration">A sliding expiration time</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        Task<T> GetOrAddAsync<T>(
            string key,
            Func<Task<T>> addItemFactory,
            TimeSpan slidingExpiration,
            string regionName = null);

        /// <summary>
        /// Gets the value with the specified key
        /// </summary>
        /// <param name="key">The key</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        Task<T> GetAsync<T>(string key, string regionName = null);

        /// <summary>
        /// Removes the value with the specified key
        /// </summary>
        /// <param name="key">The key</param>
        /// <param name="regionName">An optional region name where the item is associated</param>
        void Remove<T>(string key, string regionName = null);

        /// <summary>
        /// Refreshes the entry with the specified key
        /// </summary>
        /// <param name="info">The current value</param>
        /// <param name="key">The key</param>
        /// <param name="addItemFactory">A function that produces the value to store</param>
        /// <param name="policy">Specifies whether items are evicted based on an absolute or sliding expiration.</param>
        void RefreshNow<T>(
            T info,
            string key,
            Func<T> addItemFactory,
            MemoryCacheEntryOptions policy);
    }
}
