using System;
using System.Threading.Tasks;

namespace Wix.Common.UI
{
    public static class TaskExtensions
    {
        /// <summary>
        /// Fire and forget: awaits the task on the caller's context without blocking it and hands any
        /// exception to errorCallback there instead of losing it.
        /// </summary>
        public static async void Await(this Task task, Action<Exception> errorCallback = null)
        {
            try
            {
                await task;
            }
            catch (Exception ex)
            {
                errorCallback?.Invoke(ex);
            }
        }
    }
}
