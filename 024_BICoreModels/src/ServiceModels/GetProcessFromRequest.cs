/*
 * Groups a login token, a process id, a data source type and a field delimiter as the inputs of
 * one request. The full constructor copies each argument into its property in order. The empty one
 * leaves every property at its type's default.
 */
namespace BICoreModels.ServiceModels
{
    public class GetProcessFromRequest
    {
        public GetProcessFromRequest()
        {
        }

        public GetProcessFromRequest(string loginToken, string processId, DataSourceType ds, FieldDelimiter fieldDelimiter)
        {
            LoginToken = loginToken;
            ProcessId = processId;
            Ds = ds;
            FieldDelimiter = fieldDelimiter;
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
