/*
 * Returns the result as one string paired with a trace event. There is no success flag, and the
 * empty constructor leaves both values null.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessSqlStatementResponse
    {
        public GetProcessSqlStatementResponse()
        {
        }

        public GetProcessSqlStatementResponse(string getProcessSqlStatementResult, IDrataliaTraceEvent eventEntity)
        {
            GetProcessSqlStatementResult = getProcessSqlStatementResult;
            EventEntity = eventEntity;
        }

        public System.String GetProcessSqlStatementResult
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
