using System;
using System.Collections.Concurrent;
using System.Threading;

namespace Shared.Objects
{
    /// <summary>
    /// Stores a Lazy for each key, so the value factory runs at most once per key even when
    /// ConcurrentDictionary.GetOrAdd races and creates Lazy objects that are then thrown away.
    /// </summary>
    public class LazyConcurrentDictionary<TKey,
TValue>
    {
        /// <summary>
        /// The concurrent dictionary
        /// </summary>
        private readonly ConcurrentDictionary<TKey, Lazy<TValue>> concurrentDictionary;

        /// <summary>
        /// Initializes a new instance of the <see cref="LazyConcurrentDictionary{TKey, TValue}"/> class.
        /// </summary>
        public LazyConcurrentDictionary()
        {
            concurrentDictionary = new ConcurrentDictionary<TKey, Lazy<TValue>>();
        }

        /// <summary>
        /// Gets the or add.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="valueFactory">The value factory.</param>
        /// <returns></returns>
        public TValue GetOrAdd(TKey key,
Func<TKey, TValue> valueFactory)
        {
            // ExecutionAndPublication makes concurrent readers of one key block until the single
            // factory call finishes; if that call throws, the Lazy caches the exception and
            // rethrows it on every later read of that key.
            var lazy = concurrentDictionary.GetOrAdd(key, k => new Lazy<TValue>(() => valueFactory(k), LazyThreadSafetyMode.ExecutionAndPublication));

            // Reading Value happens outside the dictionary call, so the factory never runs while
            // ConcurrentDictionary is creating a value.
            return lazy.Value;
        }
    }
}
