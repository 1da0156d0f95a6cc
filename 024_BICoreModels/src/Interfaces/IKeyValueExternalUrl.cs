/*
 * Read-only pair of two strings, a key and a value.
 */
namespace BICoreModels.Interfaces
{

    public interface IKeyValueExternalUrl
    {
        public string Key { get; }

        public string Value { get; }
    }
}
