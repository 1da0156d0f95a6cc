using System;
using System.Collections.Generic;

namespace Dratalia.Interfaces
{
    /// <summary>
    /// Provides a session-bound storage for services. It has two-level deepness, on first level connectionId is the key,
    /// and on the second level service type. <see cref="Add{TType}(String,String,TType)"/> for the sessionId parameter explanation and usage tips.
    /// </summary>
    public interface ISessionServiceInstance
    {
        void Add<TType>(string sessionId, string key, TType service);

        TType GetService<TType>(string sessionId, string key);

        /// <summary>
        /// The factory runs only when no service exists for the session and key.
        /// </summary>
        TType GetOrAdd<TType>(string sessionId, string key, Func<TType> valueFactory);

        bool Remove<T>(string sessionId, string key);

        bool Remove(string sessionId);

        bool Contains<T>(string sessionId, string key);

        bool TryGetService<T>(string sessionId, string key, out T service);

        /// <summary>
        /// Removes the key under every session, not just one.
        /// </summary>
        void RemoveByKey<T>(string key);

        void RemoveFirstLevelByKey<T>(string key);

        /// <summary>
        /// Returns the first-level keys, which are session ids.
        /// </summary>
        HashSet<string> GetAllKeys();
    }
}
