/*
 * Reply giving a user count as an Int32, a success flag and a trace event. The empty constructor
 * leaves UserCount at 0 and the flag false, so a default reply reads as zero users with a false
 * flag.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetUserCountByTypeResponse
    {
        public GetUserCountByTypeResponse()
        {

        }

        public GetUserCountByTypeResponse(int userCount, bool result, IDrataliaTraceEvent traceEvent)
        {
            UserCount = userCount;
            GetUserCountByTypeResult = result;
            EventEntity = traceEvent;
        }

        public System.Int32 UserCount
        {
            get;
            set;
        }

        public bool GetUserCountByTypeResult
        {
            get;
            set;
        }

        public IDrataliaTraceEvent EventEntity
        {
            get;
            set;
        }
    }
}
