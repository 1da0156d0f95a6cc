/*
 * Defines a request and response for reading one table in blocks. The request sends the token, the
 * environment and data source ids, a block size, and a SQLInfoTable that describes the table. The
 * response returns a success flag, column metadata, rows as a jagged string array, and a trace
 * event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadDataTableRequest
    {
        public LoadDataTableRequest()
        {
        }

        /// <summary>
        /// Assigns the five arguments; blockSize is not checked for zero or negative values.
        /// </summary>
        public LoadDataTableRequest(string loginToken, string envId, string dsid,int blockSize, SQLInfoTable tableInfo)
        {
            LoginToken = loginToken;
            EnvId = envId;
            Dsid = dsid;
            BlockSize = blockSize;
            TableInfo = tableInfo;
        }

        public string LoginToken { get; set; }
        public string EnvId { get; set; }
        public string Dsid { get; set; }
        public int BlockSize { get; set; }
        public SQLInfoTable TableInfo { get; set; }
    }

    public class LoadDataTableResponse
    {
        public LoadDataTableResponse()
        {
        }

        /// <summary>
        /// The metadata property is spelled Metadata here, not MetaData as in LoadBlocksResponse.
        /// Code that maps by name must use this spelling.
        /// </summary>
        public LoadDataTableResponse(bool loadDataTableResult, SQLInfoColumnEntity[] metadata, string[][] data,
            IDrataliaTraceEvent eventEntity)
        {
            LoadDataTableResult = loadDataTableResult;
            Metadata = metadata;
            Data = data;
            EventEntity = eventEntity;
        }

        public bool LoadDataTableResult { get; set; }
        public SQLInfoColumnEntity[] Metadata { get; set; }
        public string[][] Data { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
