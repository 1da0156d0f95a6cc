/*
 * Pairs a request and a response for loading blocks as plain objects. The request names a login
 * token, environment, data source, process, SQL statement and select list. The response returns a
 * success flag, column metadata, the rows as an object array, and a trace event. Both classes also
 * have parameterless constructors that leave every property null or false until it is set.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using System;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class LoadBlocksAsObjectsRequest
    {
        public LoadBlocksAsObjectsRequest()
        {
        }

        /// <summary>
        /// Assigns the six arguments to the property of the same meaning in order. No argument is
        /// checked, so nulls pass through unchanged.
        /// </summary>
        public LoadBlocksAsObjectsRequest(string loginToken, string envId, string dataSourceId, string processId,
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

    public class LoadBlocksAsObjectsResponse
    {
        public LoadBlocksAsObjectsResponse()
        {
        }

        /// <summary>
        /// Stores the arguments as given. DataList is an untyped object array, so readers must know
        /// its element shape to use it.
        /// </summary>
        public LoadBlocksAsObjectsResponse(bool loadBlocksAsObjectsResult,
            IList<SQLInfoColumnEntity> metaData, Object[] dataList, IDrataliaTraceEvent eventEntity)
        {
            LoadBlocksAsObjectsResult = loadBlocksAsObjectsResult;
            MetaData = metaData;
            DataList = dataList;
            EventEntity = eventEntity;
        }

        public bool LoadBlocksAsObjectsResult { get; set; }
        public IList<SQLInfoColumnEntity> MetaData { get; set; }
        public Object[] DataList { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
