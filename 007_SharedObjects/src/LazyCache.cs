using LazyCache;

using Microsoft.Extensions.Caching.Memory;

using System;
using System.Runtime.Caching;
using System.Threading.Tasks;

using MemoryCache = Microsoft.Extensions.Caching.Memory.MemoryCache;

namespace Shared.Objects
{
    /// <summary>
    ///     Memory cache extention
    /// </summary>
    public  class LazyCache : ICacheProvider
    {
        /// <summary>
        ///     Gets the cache identifier.
        /// </summary>
        /// <value>
        ///     The cache identifier.
        /// </value>
        public Guid CacheId { get; } = Guid.NewGuid();

        /// <summary>
        ///     Gets the cache.
        /// </summary>
        /// <value>
        ///     The cache.
        /// </value>
        public ObjectCache Cache { get; }

        /// <summary>
        /// Every entry of this provider goes through this one caching service; keys are prefixed
        /// with CacheId so that separate LazyCache instances cannot read each other's entries.
        /// </summary>
        private readonly IAppCache _lazyCache;

        /// <summary>
        ///     Initializes a new instance of the <see cref="LazyCache" /> class.
        /// </summary>
        public LazyCache()
        {
            // Each instance gets its own caching service, so entries are never shared between two
            // LazyCache objects even when their keys look alike.
            _lazyCache = new CachingService();
        }

        /// <summary>
        ///     Adds the specified key.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="item">The item.</param>
        /// <param name="absoluteExpiration">The absolute expiration.</param>
        /// <param name="regionName">Name of the region.</param>
        public void Add<T>(string key, T item, DateTimeOffset absoluteExpiration, string regionName = null)
        {
            // Sets only the absolute expiration, so the entry expires at that moment whether it is
            // read or not.
            Add(key, item, new MemoryCacheEntryOptions{AbsoluteExpiration = absoluteExpiration}, regionName);
        }

        /// <summary>
        ///     Adds the specified key.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="item">The item.</param>
        /// <param name="slidingExpiration">The sliding expiration.</param>
        /// <param name="regionName">Name of the region.</param>
        public void Add<T>(string key, T item, TimeSpan slidingExpiration, string regionName = null)
        {
            // Sets only the sliding expiration; every read restarts the window, so an entry read
            // often may never expire.
            Add(key, item, new MemoryCacheEntryOptions{SlidingExpiration = slidingExpiration}, regionName);
        }

        /// <summary>
        ///     Adds the specified key.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="item">The item.</param>
        /// <param name="policy">The policy.</param>
        /// <param name="regionName">Name of the region.</param>
        public void Add<T>(string key, T item, MemoryCacheEntryOptions policy, string regionName = null)
        {
            // The key is built and checked first, so an empty or whitespace key throws
            // ArgumentException before anything is stored.
            _lazyCache.Add(GetItemKey(key, regionName), item, policy);
        }

        /// <summary>
        ///     Gets the specified key.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        public T Get<T>(string key, string regionName = null)
        {
            // Reads the same composite key that Add wrote; a different region, or none, finds a
            // different entry.
            return _lazyCache.Get<T>(GetItemKey(key, regionName));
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
        public T GetOrAdd<T>(string key, Func<T> addItemFactory, DateTimeOffset absoluteExpiration, string regionName = null)
        {
            // Routes through the policy overload so the key is built and checked in one place
            // only.
            return GetOrAdd(key, addItemFactory, new MemoryCacheEntryOptions{AbsoluteExpiration = absoluteExpiration}, regionName);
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
        public T GetOrAdd<T>(string key, Func<T> addItemFactory, TimeSpan slidingExpiration, string regionName = null)
        {
            // Routes through the policy overload with only a sliding window set.
            return GetOrAdd(key, addItemFactory, new MemoryCacheEntryOptions{SlidingExpiration = slidingExpiration}, regionName);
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
        public T GetOrAdd<T>(string key, Func<T> addItemFactory, MemoryCacheEntryOptions policy, string regionName = null)
        {
            // The factory runs only on a miss; concurrent callers with the same key share a single
            // factory run rather than each building the value.
            return _lazyCache.GetOrAdd(GetItemKey(key, regionName), addItemFactory, policy);
        }

        /// <summary>
        ///     Gets the or add asynchronous.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="addItemFactory">The add item factory.</param>
        /// <param name="policy">The policy.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        public Task<T> GetOrAddAsync<T>(string key, Func<Task<T>> addItemFactory, MemoryCacheEntryOptions policy, string regionName = null)
        {
            // The task from the factory is cached, so concurrent callers on a miss await the same
            // task rather than starting the factory again.
            return _lazyCache.GetOrAddAsync(GetItemKey(key, regionName), addItemFactory, policy);
        }

        /// <summary>
        ///     Gets the or add asynchronous.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="addItemFactory">The add item factory.</param>
        /// <param name="expires">The expires.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        public Task<T> GetOrAddAsync<T>
        (string key, Func<Task<T>> addItemFactory, DateTimeOffset expires, string regionName = null)
        {
            // Routes through the policy overload with only an absolute expiration set.
            return GetOrAddAsync(key, addItemFactory, new MemoryCacheEntryOptions{AbsoluteExpiration = expires}, regionName);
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
        public Task<T> GetOrAddAsync<T>
        (string key, Func<Task<T>> addItemFactory, TimeSpan slidingExpiration, string regionName = null)
        {
            // Routes through the policy overload with only a sliding window set.
            return GetOrAddAsync(key, addItemFactory, new MemoryCacheEntryOptions{SlidingExpiration = slidingExpiration}, regionName);
        }

        /// <summary>
        ///     Gets the asynchronous.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="regionName">Name of the region.</param>
        /// <returns> </returns>
        public Task<T> GetAsync<T>(string key, string regionName = null)
        {
            // Uses the same composite key as the writes, so the region must match the one used
            // when the entry was added.
            return _lazyCache.GetAsync<T>(GetItemKey(key, regionName));
        }

        /// <summary>
        ///     Removes the specified key.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="key">The key.</param>
        /// <param name="regionName">Name of the region.</param>
        public void Remove<T>(string key, string regionName = null)
        {
            // The type argument plays no part in the key, so this removes whatever is stored under
            // the key and region, whatever its type.
            _lazyCache.Remove(GetItemKey(key, regionName));
        }

        /// <summary>
        ///     Gets the item key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="region">The region.</param>
        /// <returns> </returns>
        private string GetItemKey(string key, string region = null)
        {
            // Whitespace-only keys are rejected as well as null and empty ones, on every read,
            // write and remove.
            if (string.IsNullOrWhiteSpace(key))
            {
                throw new ArgumentException("Value must not be empty", nameof(key));
            }

            // A null, empty or whitespace region counts as no region, so those three all map to
            // the same key.
            if (string.IsNullOrWhiteSpace(region))
            {
                // With no region the key is CacheId:key, for example a CacheId g and the key "k"
                // give "g:k".
                return string.Format("{0}:{1}", CacheId, key);
            }

            // The region's length is written before the region itself so that region and key
            // cannot run together. For example region "a:b" with key "c" gives "g@3@a:b:c", while
            // region "a" with key "b:c" gives "g@1@a:b:c", which are different keys.
            return string.Format("{0}@{1}@{2}:{3}", CacheId,
                region.Length, region, key);
        }

        /// <summary>
        /// The factory runs every time and its result replaces any entry already present. The info
        /// argument is not used.
        /// </summary>
        public void RefreshNow<T>(T info, string key, Func<T> addItemFactory, MemoryCacheEntryOptions policy)
        {
            // Refreshing always works on the key without a region, so regional entries are never
            // reached here.
            string regionName = null;
            _lazyCache.Add(GetItemKey(key, regionName), addItemFactory(), policy);
        }
    }
}
