/*
 * Holds a process, a token, a process id, a trace event and a result flag in one settable bag
 * whose only constructor takes no arguments. Unlike the other requests in this document, it also
 * carries a result flag and a trace event, members that otherwise appear only on replies.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessLinksRequest
    {
        public GetProcessLinksRequest()
        {
        }

        /// <summary>
        /// process
        /// </summary>
        public BIProcess Process
        {
            get;
            set;
        }

        /// <summary>
        /// token
        /// </summary>
        public string Token
        {
            get;
            set;
        }

        /// <summary>
        /// processId
        /// </summary>
        public string ProcessId
        {
            get;
            set;
        }

        public IDrataliaTraceEvent EventEntity
        {
            get;
            set;
        }

        /// <summary>
        /// Result
        /// </summary>
        public bool Result
        {
            get;
            set;
        }
    }
}
