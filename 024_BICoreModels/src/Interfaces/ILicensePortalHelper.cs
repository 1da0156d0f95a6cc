/*
 * Async, cancellable license-portal operations: an access check and releasing a license identified
 * by serial number.
 */
using System.Threading;
using System.Threading.Tasks;

namespace BICoreModels.Interfaces
{
    public interface ILicensePortalHelper
    {
        ValueTask<bool> ValidateCZAccessAsync(CancellationToken cancellationToken);
        Task<bool> ReleaseLicenseFromPortal(string serialNumber, CancellationToken cancellationToken);
    }
}
