/*
 * Provides the generic mutable key/value pair from which the typed pair classes derive.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class KeyValueEntity<TKey, TValue> : IKeyValue<TKey, TValue>
    {
        public TKey Key { get; set; }
        public TValue Value { get; set; }
    }
}
