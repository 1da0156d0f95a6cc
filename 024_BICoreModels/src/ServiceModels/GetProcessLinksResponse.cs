/*
 * Mirrors the links request without its token and process id: a process, a trace event and a
 * result flag. All three are set through properties, because the only constructor takes no
 * arguments.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessLinksResponse
    {
        public GetProcessLinksResponse()
        {
        }

        /// <summary>
        /// Process
        /// </summary>
        public BIProcess Process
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
