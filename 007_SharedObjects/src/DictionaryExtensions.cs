/*
 * Builds and combines dictionaries. One method fills a new dictionary from a sequence, with each
 * key chosen synchronously and each value awaited. The other copies one dictionary's entries into
 * another.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Shared.Objects
{
    public static class DictionaryExtensions
    {
        public static async Task<Dictionary<TKey, TValue>> ToDictionaryAsync<TInput, TKey, TValue>(
            this IEnumerable<TInput> enumerable,
            Func<TInput, TKey> syncKeySelector, Func<TInput, Task<TValue>> asyncValueSelector)
        {
            enumerable.ThrowIfNull(nameof(enumerable));
            syncKeySelector.ThrowIfNull(nameof(syncKeySelector));
            asyncValueSelector.ThrowIfNull(nameof(asyncValueSelector));

            var dictionary = new Dictionary<TKey, TValue>();
            foreach (var item in enumerable)
            {
                var key = syncKeySelector(item);
                // Values are awaited one at a time in sequence order, so no two calls of
                // asyncValueSelector run at once.
                var value = await asyncValueSelector(item).ConfigureAwait(false);
                // Add throws ArgumentException on a duplicate key, after the values for earlier
                // items have already been computed.
                dictionary.Add(key, value);
            }

            return dictionary;
        }

        /// <summary>
        /// Merges the specified merge.
        /// </summary>
        /// <typeparam name="TKey">The type of the key.</typeparam>
        /// <typeparam name="TValue">The type of the value.</typeparam>
        /// <param name="me">The master dictionary.</param>
        /// <param name="merge">The slave dictionary.</param>
        public static void Merge<TKey, TValue>(this Dictionary<TKey, TValue> me, Dictionary<TKey, TValue> merge)
        {
            if (me == null)
            {
                throw new ArgumentNullException(nameof(me));
            }

            if (merge == null)
            {
                throw new ArgumentNullException(nameof(merge));
            }

            foreach (var item in merge)
            {
                // The indexer overwrites, so on a shared key the value from merge wins; merge
                // itself is left unchanged.
                me[item.Key] = item.Value;
            }
        }
    }
}
