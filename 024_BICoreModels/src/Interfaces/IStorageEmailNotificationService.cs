/*
 * Sends storage emails for a license asynchronously, given whether the threshold is reached, and
 * accepts a cancellation token.
 */
using System.Threading;
using System.Threading.Tasks;

namespace BICoreModels.Interfaces
{
    public interface IStorageEmailNotificationService
    {
        Task SendStorageEmailsAsync(
            IDrataliaLicense license,
            bool thresholdReached,
            CancellationToken cancellationToken = default);
    }
}
