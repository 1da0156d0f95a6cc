using LazyCache;

namespace Auth.CacheProvider
{
    /// <summary>
    /// Static class to get <see cref="IAppCache"/> instance.
    /// </summary>
    public static class InMemoryLazyCache
    {
        private static readonly IAppCache _cache = new CachingService();

        /// <summary>
        /// Gets the on memory App Cache.
        /// </summary>
        /// <value>
        /// The <see cref="IAppCache"/>.
        /// </value>
        public static IAppCache Cache { get => _cache; }
    }
}
