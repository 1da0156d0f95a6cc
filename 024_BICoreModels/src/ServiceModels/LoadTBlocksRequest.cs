/*
 * Request for a T block load. It carries the same six strings as LoadBlocksRequest: token,
 * environment, data source, process, statement and select list.
 */
namespace BICoreModels.ServiceModels
{
    public class LoadTBlocksRequest
    {
        public LoadTBlocksRequest()
        {
        }

        /// <summary>
        /// Assigns the six arguments in order. Because all are strings, passing them out of order
        /// is not caught.
        /// </summary>
        public LoadTBlocksRequest(string loginToken, string envId, string dataSourceId, string processId,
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
