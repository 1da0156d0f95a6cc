using System;
using System.Threading;
using System.Threading.Tasks;

namespace Wix.Common.UI
{
    public interface IComponentsMonitor
    {
        /// <summary>
        /// True once the request answers with success; attemptDuration, attemptInterval and
        /// requestTimeout are in seconds.
        /// </summary>
        Task<bool> IsWebsiteReachable(string request, int attemptDuration, int attemptInterval, int requestTimeout, CancellationToken token = default, TimeSpan? initialDelay = default);
    }
}
