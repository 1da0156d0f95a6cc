/*
 * Request for loading statement results in blocks. It can carry typed parameters alongside the
 * statement text. BestSlice is a plain string here, whereas the view-based response carries an
 * OlapCubeBestSliceView object.
 */
using System.Collections.Generic;
using System.Data;

namespace BICoreModels.ServiceModels
{
    public class LoadBlocksRecursiveRequest
    {
        public LoadBlocksRecursiveRequest()
        { }

        /// <summary>
        /// Eight required arguments, then optional statement parameters. When those are omitted the
        /// parameter defaults to null, not an empty dictionary.
        /// </summary>
        public LoadBlocksRecursiveRequest(string loginToken, string envId, string dataSourceId, string processId,
            int blockSize, string statement, string statementSelectList, string bestSlice,
			IDictionary<string, (object value, DbType type)> statementParameters= default)
        {
            LoginToken = loginToken;
            EnvId = envId;
            DataSourceId = dataSourceId;
            ProcessId = processId;
            BlockSize = blockSize;
            Statement = statement;
            StatementSelectList = statementSelectList;
            BestSlice = bestSlice;
            StatementParameters=statementParameters;
        }

        public string LoginToken { get; set; }
        public string EnvId { get; set; }
        public string DataSourceId { get; set; }
        public string ProcessId { get; set; }
        public int BlockSize { get; set; }
        public string Statement { get; set; }
        public string StatementSelectList { get; set; }
        public string BestSlice { get; set; }
        public IDictionary<string, (object value, DbType type)> StatementParameters { get; set; }
    }
}
