/*
 * Returns its result as a single string with a trace event and has no separate success flag. A
 * caller can judge success only from that string or from the event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessOrderByResponse
    {
        public GetProcessOrderByResponse()
        {
        }

        public GetProcessOrderByResponse(string getProcessOrderByResult, IDrataliaTraceEvent eventEntity)
        {
            GetProcessOrderByResult = getProcessOrderByResult;
            EventEntity = eventEntity;
        }

        public System.String GetProcessOrderByResult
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
