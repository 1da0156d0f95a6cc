/*
 * Reply giving a success flag, the restrictions as one string and a trace event. This type defines
 * no format for that string. It is stored exactly as passed, and nothing ties whether it is
 * present to the flag.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessRestrictionsResponse
    {
        public GetProcessRestrictionsResponse()
        {
        }

        public GetProcessRestrictionsResponse(bool getProcessRestrictionsResult, string restrictions, IDrataliaTraceEvent eventEntity)
        {
            GetProcessRestrictionsResult = getProcessRestrictionsResult;
            Restrictions = restrictions;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessRestrictionsResult
        {
            get;
            set;
        }

        public System.String Restrictions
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
