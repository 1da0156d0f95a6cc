/*
 * Runs an asynchronous factory until it yields a non-null result and hands that cached result to
 * every later caller. The semaphore admits one factory call at a time, and the second null check
 * inside it stops queued callers from running the factory again.
 */
using System;
using System.Threading;
using System.Threading.Tasks;

namespace BICoreModels.Interfaces
{
    public class AsyncFactoryCallback<T> : IAsyncFactory<T> where T : class
    {
        readonly SemaphoreSlim _semaphore;
        readonly Func<CancellationToken, Task<T>> _factoryMethod;
        T _value;

        public AsyncFactoryCallback(Func<CancellationToken, Task<T>> factoryMethod)
        {
            _semaphore = new SemaphoreSlim(1, 1);
            _factoryMethod = factoryMethod ?? throw new ArgumentNullException(nameof(factoryMethod));
        }

        public async Task<T> CreateAsync(CancellationToken cancellationToken)
        {
            if (_value != null)
            {
                return _value;
            }

            await _semaphore.WaitAsync(cancellationToken);

            try
            {
                if (_value == null)
                {
                    // If the factory throws or returns null, _value stays null, the finally block
                    // still releases the semaphore, and the next call runs the factory again.
                    _value = await _factoryMethod(cancellationToken);
                }
            }
            finally
            {
                _semaphore.Release();
            }

            return _value;
        }
    }
}
