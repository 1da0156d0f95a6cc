/*
 * Returns the resolved string together with a trace event. The constructor stores both as given,
 * and no flag separates an empty result from a failed one.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessSqlStringResolvedResponse
    {
        public GetProcessSqlStringResolvedResponse()
        {
        }

        public GetProcessSqlStringResolvedResponse(string getProcessSqlStringResolvedResult, IDrataliaTraceEvent eventEntity)
        {
            GetProcessSqlStringResolvedResult = getProcessSqlStringResolvedResult;
            EventEntity = eventEntity;
        }

        public System.String GetProcessSqlStringResolvedResult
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
