/*
 * Response to a T block load: a flag, column metadata, a trace event, and the data as a
 * List<object>, unlike the string-array rows of LoadBlocksResponse.
 */
using System.Collections.Generic;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadTBlocksResponse
    {
        public LoadTBlocksResponse()
        {
        }

        /// <summary>
        /// Stores each argument by reference without copying.
        /// </summary>
        public LoadTBlocksResponse(bool loadTBlocksResult, IList<SQLInfoColumnEntity> metaData, List<object> data,
            IDrataliaTraceEvent eventEntity)
        {
            LoadTBlocksResult = loadTBlocksResult;
            MetaData = metaData;
            Data = data;
            EventEntity = eventEntity;
        }

        public bool LoadTBlocksResult { get; set; }
        public IList<SQLInfoColumnEntity> MetaData { get; set; }
        public List<object> Data { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
