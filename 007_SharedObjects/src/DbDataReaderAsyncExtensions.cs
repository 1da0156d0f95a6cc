using System;
using System.Data.Common;
using System.Threading;
using System.Threading.Tasks;

namespace Shared.Objects
{
    /// <summary>
    /// Async column readers for the current row, addressed by name or by ordinal. The name
    /// overloads resolve the ordinal with GetOrdinal and defer to the ordinal overloads, so the
    /// null handling lives in one place per type. Every method checks the token before touching the
    /// reader, so a cancelled call throws even when the reader is null.
    /// </summary>
    public static class DbDataReaderAsyncExtensions
    {
        /// <summary>
        /// Checks whether the value of the specified column is DBNull.
        /// </summary>
        /// <param name="reader">The database reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">A token that can be used to cancel the operation.</param>
        /// <returns>
        /// <c>true</c> if column's value is DBNull; otherwise, <c>false</c>.
        /// </returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<bool> IsDBNullAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            // Cancellation is checked first, so an already cancelled token wins over a null
            // reader.
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // GetOrdinal runs synchronously and throws when no column has this name. It does not
            // return a sentinel value.
            return await reader.IsDBNullAsync(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the string from the table. Won't check for null, use IsDbNull or GetStringOrNull if concerned.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The string value read from the database.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<string> GetStringAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            // Plain getters like this one do not test for DBNull. A null column surfaces as the
            // provider's cast exception, not as null.
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // When the column holds DBNull, GetFieldValueAsync<string> throws instead of returning
            // null. Use the OrNull or OrEmpty variants for nullable columns.
            return await reader.GetFieldValueAsync<string>(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value from the current row pointed to by the reader. Returns the value if non-null, otherwise returns null.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="ordinal">The index of the column in the underlying row of the reader.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the column in the reader if non-null, null otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<string> GetStringOrNullAsync(this DbDataReader reader, int ordinal,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // DBNull is tested before the typed read because the typed read cannot represent
            // DBNull and would throw.
            return await reader.IsDBNullAsync(ordinal, cancellationToken).ConfigureAwait(false)
                ? null
                : await reader.GetFieldValueAsync<string>(ordinal, cancellationToken).ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value of the specified column associated with the current row in the reader. Returns the value if non-null, otherwise returns null.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the specified column associated with the current row in the reader if non-null, null otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<string> GetStringOrNullAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // The ordinal is looked up here once and passed on, so the ordinal overload repeats
            // the null and cancellation checks.
            return await reader.GetStringOrNullAsync(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value from the current row pointed to by the reader. Returns the value if non-null, otherwise returns empty string.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="ordinal">The index of the column in the underlying row of the reader.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the column in the reader if non-null, empty string otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<string> GetStringOrEmptyAsync(this DbDataReader reader, int ordinal,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // A database NULL and a stored empty string both come back as string.Empty, so callers
            // cannot tell them apart.
            return await reader.IsDBNullAsync(ordinal, cancellationToken).ConfigureAwait(false)
                ? string.Empty
                : await reader.GetFieldValueAsync<string>(ordinal, cancellationToken).ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value of the specified column associated with the current row in the reader. Returns the value if non-null, otherwise returns empty string.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the specified column associated with the current row in the reader if non-null, empty string otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<string> GetStringOrEmptyAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // This delegates to the ordinal overload, which maps DBNull to string.Empty.
            return await reader.GetStringOrEmptyAsync(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the boolean.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The boolean value stored at the column.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<bool> GetBooleanAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // The column must already hold a bool. Integer or string columns are not converted and
            // the typed read throws.
            return await reader.GetFieldValueAsync<bool>(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value from the current row pointed to by the reader. Returns the value if non-null, otherwise returns default.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="ordinal">The index of the column in the underlying row of the reader.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the column in the reader if non-null, otherwise returns default.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<bool> GetBooleanOrDefaultAsync(this DbDataReader reader, int ordinal,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // The flag starts as "not null". A NULL column therefore yields false, and only a
            // non-null column is actually read.
            var returnValue = !await reader.IsDBNullAsync(ordinal, cancellationToken).ConfigureAwait(false);
            // The read is skipped for NULL, because reading a NULL column as bool would throw.
            if (returnValue)
            {
                returnValue =
                    await reader.GetFieldValueAsync<bool>(ordinal, cancellationToken).ConfigureAwait(false);
            }

            return returnValue;
        }

        /// <summary>
        /// Gets the column value of the specified column associated with the current row in the reader. Returns the value if non-null, otherwise returns default.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the specified column associated with the current row in the reader if non-null, otherwise returns default.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<bool> GetBooleanOrDefaultAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // NULL yields false, which is indistinguishable from a stored false.
            return await reader.GetBooleanOrDefaultAsync(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the boolean from yes value.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>boolean value</returns>
        public static async Task<bool> GetBooleanFromYesAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            // The result is true only when the column text equals "yes", ignoring case. Everything
            // else yields false, including "no", blanks, NULL and any error.
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // An empty column name is reported with ArgumentNullException as well, not
            // ArgumentException.
            if (string.IsNullOrEmpty(columnName))
            {
                throw new ArgumentNullException(nameof(columnName));
            }

            // Every exception inside this block, including a missing column, a type mismatch and
            // cancellation during the read, is swallowed and becomes false.
            try
            {
                var yesNoValue =
                    await reader.GetStringOrEmptyAsync(columnName, cancellationToken).ConfigureAwait(false);

                // NULL arrives here as string.Empty through GetStringOrEmptyAsync and is thrown on
                // purpose, so it lands in the catch below as false.
                if (string.IsNullOrWhiteSpace(yesNoValue))
                {
                    throw new ArgumentException("The column value cannot be empty.");
                }

                return string.Equals(yesNoValue, "yes", StringComparison.OrdinalIgnoreCase);
            }
            catch (Exception)
            {
                return false; // If we cant determine, we assume it's false
            }
        }

        /// <summary>
        /// Gets the date time.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The datetime value stored at the column.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<DateTime> GetDateTimeAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // DBNull is not handled here. Use GetDateTimeOrDefaultAsync or GetDateTimeOrNullAsync
            // for nullable columns.
            return await reader.GetFieldValueAsync<DateTime>(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value from the current row pointed to by the reader. Returns the value if non-null, otherwise returns empty DateTime.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="ordinal">The index of the column in the underlying row of the reader.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the column in the reader if non-null, empty DateTime otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<DateTime> GetDateTimeOrDefaultAsync(this DbDataReader reader, int ordinal,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // NULL maps to new DateTime(), which is DateTime.MinValue (0001-01-01 00:00:00, Kind
            // Unspecified). Callers must treat that value as "no date".
            return await reader.IsDBNullAsync(ordinal, cancellationToken).ConfigureAwait(false)
                ? new DateTime()
                : await reader.GetFieldValueAsync<DateTime>(ordinal, cancellationToken).ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value of the specified column associated with the current row in the reader. Returns the value if non-null, otherwise returns empty DateTime.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the specified column associated with the current row in the reader if non-null, empty DateTime otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<DateTime> GetDateTimeOrDefaultAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            return await reader.GetDateTimeOrDefaultAsync(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value from the current row pointed to by the reader. Returns the value if non-null, otherwise returns null.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="ordinal">The index of the column in the underlying row of the reader.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the column in the reader if non-null, null otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<DateTime?> GetDateTimeOrNullAsync(this DbDataReader reader, int ordinal,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // The cast to DateTime? is required so that both branches of the conditional share a
            // nullable type.
            return await reader.IsDBNullAsync(ordinal, cancellationToken).ConfigureAwait(false)
                ? (DateTime?) null
                : await reader.GetFieldValueAsync<DateTime>(ordinal, cancellationToken).ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value of the specified column associated with the current row in the reader. Returns the value if non-null, otherwise returns null.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the specified column associated with the current row in the reader if non-null, null otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<DateTime?> GetDateTimeOrNullAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            return await reader.GetDateTimeOrNullAsync(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the decimal.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The decimal value stored at the column.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<decimal> GetDecimalAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // The column must map to decimal for this provider, otherwise the typed read throws.
            // DBNull is not handled.
            return await reader.GetFieldValueAsync<decimal>(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the int.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The int value stored at the column.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<int> GetInt32Async(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // The value is not widened or narrowed. A bigint or smallint column can fail the int
            // read, depending on the provider.
            return await reader.GetFieldValueAsync<int>(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value from the current row pointed to by the reader. Returns the value if non-null, otherwise returns default.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="ordinal">The index of the column in the underlying row of the reader.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the column in the reader if non-null, default value otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<int> GetInt32OrDefaultAsync(this DbDataReader reader, int ordinal,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // NULL maps to 0, indistinguishable from a stored zero.
            return await reader.IsDBNullAsync(ordinal, cancellationToken).ConfigureAwait(false)
                ? 0
                : await reader.GetFieldValueAsync<int>(ordinal, cancellationToken).ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value of the specified column associated with the current row in the reader. Returns the value if non-null, otherwise returns default.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the specified column associated with the current row in the reader if non-null, default value otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<int> GetInt32OrDefaultAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            return await reader.GetInt32OrDefaultAsync(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the long.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The long value stored at the column.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<long> GetInt64Async(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // DBNull is not handled here. Use GetInt64OrDefaultAsync for nullable columns.
            return await reader.GetFieldValueAsync<long>(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value from the current row pointed to by the reader. Returns the value if non-null, otherwise returns default.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="ordinal">The index of the column in the underlying row of the reader.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the column in the reader if non-null, default value otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<long> GetInt64OrDefaultAsync(this DbDataReader reader, int ordinal,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // NULL maps to 0L, indistinguishable from a stored zero.
            return await reader.IsDBNullAsync(ordinal, cancellationToken).ConfigureAwait(false)
                ? 0
                : await reader.GetFieldValueAsync<long>(ordinal, cancellationToken).ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value of the specified column associated with the current row in the reader. Returns the value if non-null, otherwise returns default.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the specified column associated with the current row in the reader if non-null, default value otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<long> GetInt64OrDefaultAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            return await reader.GetInt64OrDefaultAsync(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the short.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The short value stored at the column.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<short> GetInt16Async(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // DBNull is not handled here. Use GetInt16OrDefaultAsync for nullable columns.
            return await reader.GetFieldValueAsync<short>(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value from the current row pointed to by the reader. Returns the value if non-null, otherwise returns default.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="ordinal">The index of the column in the underlying row of the reader.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the column in the reader if non-null, default value otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<short> GetInt16OrDefaultAsync(this DbDataReader reader, int ordinal,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // The explicit (short) cast keeps both branches typed as short. NULL yields 0.
            return await reader.IsDBNullAsync(ordinal).ConfigureAwait(false)
                ? (short) 0
                : await reader.GetFieldValueAsync<short>(ordinal, cancellationToken).ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value of the specified column associated with the current row in the reader. Returns the value if non-null, otherwise returns default.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the specified column associated with the current row in the reader if non-null, default value otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<short> GetInt16OrDefaultAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            return await reader.GetInt16OrDefaultAsync(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the byte.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>The byte value stored at the column.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<byte> GetByteAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // DBNull is not handled here. Use GetByteOrDefaultAsync for nullable columns.
            return await reader.GetFieldValueAsync<byte>(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value from the current row pointed to by the reader. Returns the value if non-null, otherwise returns default.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="ordinal">The index of the column in the underlying row of the reader.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the column in the reader if non-null, default value otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<byte> GetByteOrDefaultAsync(this DbDataReader reader, int ordinal,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // The explicit (byte) cast keeps both branches typed as byte. NULL yields 0.
            return await reader.IsDBNullAsync(ordinal, cancellationToken).ConfigureAwait(false)
                ? (byte) 0
                : await reader.GetFieldValueAsync<byte>(ordinal, cancellationToken).ConfigureAwait(false);
        }

        /// <summary>
        /// Gets the column value of the specified column associated with the current row in the reader. Returns the value if non-null, otherwise returns default.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="columnName">Name of the column.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        /// <returns>Value of the specified column associated with the current row in the reader if non-null, default value otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">reader</exception>
        public static async Task<byte> GetByteOrDefaultAsync(this DbDataReader reader, string columnName,
            CancellationToken cancellationToken = default(CancellationToken))
        {
            cancellationToken.ThrowIfCancellationRequested();

            if (reader == null)
            {
                throw new ArgumentNullException(nameof(reader));
            }

            // This delegates to the ordinal overload, which maps DBNull to 0.
            return await reader.GetByteOrDefaultAsync(reader.GetOrdinal(columnName), cancellationToken)
                .ConfigureAwait(false);
        }
    }
}
