/*
 * Request for a one-shot block load. Its six string properties match those of LoadDataRequest and
 * LoadTBlocksRequest: token, environment, data source, process, statement and select list.
 */
namespace BICoreModels.ServiceModels
{
    public class LoadBlocksRequest
    {
        public LoadBlocksRequest()
        {
        }

        /// <summary>
        /// Assigns the six strings in order. No argument is checked for null or emptiness.
        /// </summary>
        public LoadBlocksRequest(string loginToken, string envId, string dataSourceId, string processId,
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
