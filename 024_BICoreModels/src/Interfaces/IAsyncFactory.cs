/*
 * Creates instances of a reference type asynchronously, accepting a cancellation token.
 */
using System.Threading;
using System.Threading.Tasks;

namespace BICoreModels.Interfaces
{
    public interface IAsyncFactory<T> where T : class
    {
        Task<T> CreateAsync(CancellationToken cancellationToken);
    }
}
