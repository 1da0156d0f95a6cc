/*
 * Generic key/value pair whose members are both get-only.
 */
namespace BICoreModels.Interfaces
{
    public interface IKeyValue<TKey, TValue>
    {
        public TKey Key { get; }

        public TValue Value { get; }
    }
}
