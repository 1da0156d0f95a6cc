using System;

namespace Shared.Objects
{
    /// <summary>
    ///     Cache Manager
    /// </summary>
    public static class CacheManager
    {
        /// <summary>
        ///     Gets the cache provider.
        /// </summary>
        /// <value>
        ///     The cache provider.
        /// </value>
        public static ICacheProvider CacheProvider { get; private set; } = new DefaultCache();

        /// <summary>
        ///     Gets a value indicating whether this instance is cache registered.
        /// </summary>
        /// <value>
        ///     <c>true</c> if this instance is cache registered; otherwise, <c>false</c>.
        /// </value>
        public static bool IsCacheRegistered { get; private set; } = false;

        /// <summary>
        ///     Registers the cache.
        /// </summary>
        /// <param name="cacheProvider">The cache provider.</param>
        /// <exception cref="ArgumentNullException">cacheProvider</exception>
        public static void RegisterCache(ICacheProvider cacheProvider)
        {
            // Registration is first-wins: once a provider is set, later calls return without
            // effect, including a call that passes null.
            if (!(IsCacheRegistered))
            {
                // A null provider throws before the flag is set, so a failed call leaves the
                // default in place and still allows a later registration.
                CacheProvider = cacheProvider ?? throw new ArgumentNullException("cacheProvider");
                // The flag is set after the assignment, and the two writes take no lock, so two
                // threads registering at once can both pass the check and the last write wins.
                IsCacheRegistered = true;
            }
        }

    }
}
