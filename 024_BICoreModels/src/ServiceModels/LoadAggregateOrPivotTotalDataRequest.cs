/*
 * Asks for aggregate or pivot total data for a process view in an environment and data source. It
 * carries a block size and the SQL generation type. The constructor stores each argument as given.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.BusinessEntities;

    public class LoadAggregateOrPivotTotalDataRequest
    {
        public LoadAggregateOrPivotTotalDataRequest() { }

        public LoadAggregateOrPivotTotalDataRequest(string loginToken, string envId, string dsId, int blockSize, BIProcess process, ViewEntity processView, SqlGenerationType sqlGenType)
        {
            LoginToken = loginToken;
            EnvId = envId;
            DsId = dsId;
            BlockSize = blockSize;
            Process = process;
            ProcessView = processView;
            SqlGenType = sqlGenType;
        }

        public string LoginToken { get; set; }

        public string EnvId { get; set; }

        public string DsId { get; set; }

        /// <summary>
        /// Plain int with no range check here, so zero or negative values pass through to whatever
        /// reads it.
        /// </summary>
        public int BlockSize { get; set; }

        public BIProcess Process { get; set; }

        public ViewEntity ProcessView { get; set; }

        public SqlGenerationType SqlGenType { get; set; }
    }
}
