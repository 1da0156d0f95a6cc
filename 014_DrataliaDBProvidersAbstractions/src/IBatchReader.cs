using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;

namespace Dratalia.DBProviders.Abstractions
{
    /// <summary>
    /// Handles reading data from a database in batches using the provider's data reader logic.
    /// </summary>
    public interface IBatchReader<T> : IDisposable
    {
        /// <summary>
        /// Gets the metadatas that match the columns.
        /// </summary>
        List<BISqlColumnMetaData> ColumnsMetaDatas { get; }
        /// <summary>
        /// Gets the cancellation token to use.
        /// </summary>
        CancellationToken CancellationToken { get; }

        /// <summary>
        /// Initializes the reader with the specified SQL query and parameters.
        /// </summary>
        /// <param name="sql">The SQL query to execute.</param>
        /// <param name="parameters">The parameters to pass to the query.</param>
        /// <param name="timeout">The timeout for the query.</param>
        /// <param name="batchSize">The batch size shifted into the initializing.</param>
        /// <param name="loggingTrackingId">The logging tracking ID.</param>
        void Initialize(string sql, object parameters, int timeout, int batchSize, string loggingTrackingId = null);

        /// <summary>
        /// Wait for the next batch of results until we reach the batch size passed to the initializing.
        /// </summary>
        /// <param name="cancellationToken">The cancellation token to use.</param>
        /// <returns>Returns a tuple with the results, whether reading has finished and whether more is left to read.</returns>
        Task<(List<T> results, bool hasFinished, bool hasMoreToRead)> WaitForNextBatch(CancellationToken cancellationToken);

        /// <summary>
        /// Task to handle the dispose of the reader.
        /// </summary>
        Task DisposeAsync();
    }
}
