using System;

namespace Dratalia.Interfaces
{
    public interface IServiceManager : IServiceProvider
    {
        TType GetService<TType>();

        /// <summary>
        /// The object argument selects or builds the instance; its meaning is up to the
        /// implementation.
        /// </summary>
        TType GetService<TType>(object obj);

        TType CreateService<TType>();

        TType CreateService<TType>(object obj);

        /// <summary>
        /// Same as <see cref="GetService{TType}()"/> but will throw an exception, if the type is not registered.
        /// </summary>
        /// <typeparam name="TType">Class Type.</typeparam>
        /// <returns>Class Object.</returns>
        TType CreateController<TType>();

        /// <summary>
        /// Registers a non-CP service with this <see cref="ServiceManager" />.
        /// Generally, always register services as early as possible.
        /// </summary>
        /// <typeparam name="TType">The type of the service. Providing the correct type here is important, because there cannot be two services of the same type.</typeparam>
        /// <param name="service">The service instance.</param>
        void Add<TType>(object service);

        /// <summary>
        /// Only one service per type can be registered, so Remove clears that single entry.
        /// </summary>
        void Remove<TType>();
    }
}
