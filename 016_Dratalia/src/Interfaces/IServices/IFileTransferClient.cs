using System;
using System.Threading;
using System.Threading.Tasks;

namespace Interfaces.IServices;

/// <summary>
/// Disposal is asynchronous, so callers should await it (await using) to close the connection.
/// </summary>
public interface IFileTransferClient : IAsyncDisposable
{
    /// <summary>
    ///     Initializes connection to a SFTP server.
    ///     <exception cref="TimeoutException">Thrown when connection timeout is exceeded.</exception>
    /// </summary>
    Task Connect(CancellationToken cancellationToken = default);

    /// <summary>
    ///     Validates a connection to a SFTP server.
    ///     <exception cref="TimeoutException">Thrown when connection timeout is exceeded.</exception>
    /// </summary>
    Task Validate(CancellationToken cancellationToken = default);

    /// <summary>
    ///     Changes a working path on a SFTP server.
    /// </summary>
    /// <param name="workingPath">
    ///     Target working path. If empty, returns to the user's home directory. If there is a trailing
    ///     slash, it will be removed.
    /// </param>
    /// <exception cref="FileTransferPathNotFoundException">Thrown when a target directory does not exists on the SFTP server.</exception>
    Task SetWorkingPath(string workingPath, CancellationToken cancellationToken = default);

    /// <summary>
    ///     Returns to a user's home directory on SFTP server.
    /// </summary>
    Task ReturnToRoot(CancellationToken cancellationToken = default);

    /// <summary>
    ///     Upload a file to specified path.
    /// </summary>
    /// <param name="localPath">Local path that contains the file for uploading.</param>
    /// <param name="remotePath">Destination remote path; could be relative or absolute.</param>
    Task UploadFile(string localPath, string remotePath, CancellationToken cancellationToken = default);
}
