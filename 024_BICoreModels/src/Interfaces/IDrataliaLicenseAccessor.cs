/*
 * Supplies the current IDrataliaLicense asynchronously, with cancellation.
 */
using System.Threading;
using System.Threading.Tasks;

namespace BICoreModels.Interfaces
{
    public interface IDrataliaLicenseAccessor
    {
        ValueTask<IDrataliaLicense> GetDrataliaLicenseAsync(CancellationToken cancellationToken);
    }
}
