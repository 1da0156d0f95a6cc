/*
 * Pairs a Thread with the CancellationTokenSource meant to cancel its work; the constructor stores
 * both references exactly as passed.
 */
using System.Threading;

namespace BICoreModels.BusinessEntities
{
    public class CancellableThread
    {
        public Thread JobThread { get; set; }
        public CancellationTokenSource CancellationSource { get; set; }

        public CancellableThread(Thread jobThread, CancellationTokenSource cancellationSource)
        {
            this.JobThread = jobThread;
            this.CancellationSource = cancellationSource;
        }
    }
}
