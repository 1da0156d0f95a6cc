using System;
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.Interfaces;

namespace Dratalia.Interfaces
{
    /// <summary>
    /// This interface is used by the ServiceManager in order to store CentralPoint-bound services. This is basically a
    /// wrapper to a dictionary, with a facade that can read and set proper parameters to multiple CP services. As a
    /// convension, each CP service should follow this pattern: Each service has its unique service name <see cref="Add{TType}(String, Object)"/>,
    /// which can then have individual service keys, which can be used to store different CPs simultaneously <see cref="Add{TType}(String,String,Object)"/>.
    /// </summary>
    public interface IServiceInstance
    {
        /// <summary>
        /// Services are stored per central point token and type; the key overloads add a second
        /// level so several central points can be kept side by side.
        /// </summary>
        TType GetService<TType>(string token);

        (string keyToken, TType instance) GetServiceByHashedToken<TType>(string hashedToken);

        IEnumerable<KeyValuePair<string, T>> GetAllOfType<T>();

        void Add<TType>(string token, object service);

        bool Remove<TType>(string token);

        TType GetService<TType>(string token, string key);

        void Add<TType>(string token, string key, object service);

        /// <summary>
        /// Set takes a typed service, while Add takes an object stored under TType.
        /// </summary>
        void Set<TType>(string token, TType service);

        bool Remove<T>(string token, string key);

        bool Remove(string token);

        bool RemoveByHashedToken(string hashedToken);

        /// <summary>
        /// Removes the token's services other than those of type T.
        /// </summary>
        bool RemoveExcept<T>(string token);

        void UpdateCentralPoints(List<FeatureEnum> features, string cpVersion, bool updateLicDatasource);

        /// <summary>
        /// Service wrapper that will return true, if the service of the matching CP token and this specific type is
        /// found. Otherwise will return false and boxed default of T.
        /// </summary>
        /// <typeparam name="T">The type on which the service should be stored.</typeparam>
        /// <param name="token">A CP Token for identifying the CP.</param>
        /// <param name="instance">Out argument: a default-boxed service of T, if the specific service is not found.</param>
        /// <returns>found/not found.</returns>
        bool TryGetService<T>(string token, out T instance);

        /// <summary>
        /// Same as the two-argument form, but looks up under a second-level key.
        /// </summary>
        bool TryGetService<T>(string token, string key, out T instance);
    }
}
