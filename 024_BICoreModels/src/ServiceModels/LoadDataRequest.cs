/*
 * Request for a plain data load, with the same six strings as LoadBlocksRequest: token,
 * environment, data source, process, statement and select list.
 */
namespace BICoreModels.ServiceModels
{
    public class LoadDataRequest
    {
        public LoadDataRequest()
        {
        }

        /// <summary>
        /// Assigns the six arguments in order. Their types are all string, so a swapped argument
        /// still compiles.
        /// </summary>
        public LoadDataRequest(string loginToken, string envId, string dataSourceId, string processId,
            string statement, string statementSelectList)
        {
            LoginToken = loginToken;
            EnvId = envId;
            DataSourceId = dataSourceId;
            ProcessId = processId;
            Statement = statement;
            StatementSelectList = statementSelectList;
        }

        public string LoginToken { get; set; }
        public string EnvId { get; set; }
        public string DataSourceId { get; set; }
        public string ProcessId { get; set; }
        public string Statement { get; set; }
        public string StatementSelectList { get; set; }
    }
}
