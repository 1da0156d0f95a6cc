/*
 * Returns its result as a plain string plus a trace event, unlike the replies in this document
 * that pair a flag with a typed object. The constructor only stores both values.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessFromResponse
    {
        public GetProcessFromResponse()
        {
        }

        public GetProcessFromResponse(string getProcessFromResult, IDrataliaTraceEvent eventEntity)
        {
            GetProcessFromResult = getProcessFromResult;
            EventEntity = eventEntity;
        }

        public System.String GetProcessFromResult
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
