/*
 * Saves log files starting from a default path, with optional cancellation.
 */
using System.Threading;

namespace Wix.Common.UI
{
    public interface ILogFilesManager
    {
        void SaveLogsToPath(string defaultPath, CancellationToken cancellationToken = default);
    }
}
