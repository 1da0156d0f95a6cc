using System;
using System.Threading;
using System.Threading.Tasks;

namespace Shared.Objects
{
    public static class TaskExtensions
    {
        /// <summary>
        /// Applies a timeout to a task
        /// </summary>
        /// <param name="millisecondsTimeout">-1 for no timeout</param>
        public static async Task<T> TimeoutAfter<T>(this Task<T> task, int millisecondsTimeout)
        {
            if (task == null)
            {
                throw new ArgumentNullException(nameof(task));
            }

            //Timeout hasn't been set or task has completed, so return task
            if (task.IsCompleted || millisecondsTimeout < 0 || millisecondsTimeout == Timeout.Infinite)
            {
                // With no timeout this waits asynchronously until the task finishes. A faulted
                // task throws the inner exception here.
                return await task.ConfigureAwait(false);
            }

            // The delay is never cancelled, and on timeout the original task keeps running
            // unobserved.
            await Task.WhenAny(new Task[] { task, Task.Delay(millisecondsTimeout) }).ConfigureAwait(false);

            if (task.IsCompleted)
                return await task.ConfigureAwait(false);

            throw new TimeoutException();
        }

        /// <summary>
        /// Throws an exception if <paramref name="task"/> returns 'null' when it completes
        /// </summary>
        public static async Task<T> ThrowIfNullResult<T>(this Task<T> task)
        {
            if (task == null)
            {
                throw new ArgumentNullException(nameof(task));
            }

            var t = await task.ConfigureAwait(false);

            if (t == null)
            {
                // A plain Exception with no message.
                throw new Exception();
            }

            return t;
        }

        /// <summary>
        /// Invokes <paramref name="onFailedAction"/> action if the task fails
        /// </summary>
        public static async Task<T> NotifyIfFailed<T>(this Task<T> task, Action<Exception> onFailedAction)
        {
            if (task == null)
            {
                throw new ArgumentNullException(nameof(task));
            }

            try
            {
                return await task.ConfigureAwait(false); ;
            }
            catch (Exception ex)
            {
                // onFailedAction may be null. It runs before the caller sees the exception, and
                // the bare throw keeps the original stack trace.
                onFailedAction?.Invoke(ex);
                throw;
            }
        }
    }
}
