/*
 * Has the same four members as the process-from request: login token, process id, data source type
 * and field delimiter.
 */
namespace BICoreModels.ServiceModels
{

    public class GetProcessSqlStatementRequest
    {
        public GetProcessSqlStatementRequest()
        {
        }

        public GetProcessSqlStatementRequest(string loginToken, string processId, DataSourceType ds, FieldDelimiter fieldDelimiter)
        {
            LoginToken = loginToken;
            ProcessId = processId;
            Ds = ds;
            // The this qualifier shows that the property, which shares its name with its type, is
            // the target. The effect matches the unqualified assignment in the process-from
            // request.
            this.FieldDelimiter = fieldDelimiter;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String ProcessId
        {
            get;
            set;
        }

        public DataSourceType Ds
        {
            get;
            set;
        }

        public FieldDelimiter FieldDelimiter
        {
            get;
            set;
        }
    }
}
