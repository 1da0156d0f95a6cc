/*
 * Lazily walks an exception chain, yielding the given exception first and then each InnerException
 * in turn until one is null.
 */
using System;
using System.Collections.Generic;

namespace Wix.Common.UI
{
    public static class ExceptionExtensions
    {
        public static IEnumerable<Exception> GetInnerExceptions(this Exception ex)
        {
            // Being an iterator, this null check runs only when enumeration starts, not at the
            // call.
            if (ex is null)
            {
                throw new ArgumentNullException(nameof(ex));
            }

            Exception innerException = ex;

            do
            {
                yield return innerException;
                innerException = innerException.InnerException!;
            } while (innerException != null);
        }
    }
}
