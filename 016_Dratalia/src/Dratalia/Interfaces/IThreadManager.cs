/*
 * Declares a string-keyed object cache whose add and remove report results as bools.
 */
namespace Dratalia.Interfaces
{
    public interface IThreadManager
    {
        object GetFromCache(string key);

        bool AddToCache(string key, object thread);

        bool RemoveFromCache(string key);
    }
}
