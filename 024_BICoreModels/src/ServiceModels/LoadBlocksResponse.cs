/*
 * Response to a block load: a success flag, column metadata, rows as a list of string arrays, and
 * a trace event.
 */
using System.Collections.Generic;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadBlocksResponse
    {
        public LoadBlocksResponse()
        {
        }

        /// <summary>
        /// Stores the arguments by reference; the lists are not copied.
        /// </summary>
        public LoadBlocksResponse(bool loadBlocksResult, IList<SQLInfoColumnEntity> metaData, List<string[]> data,
            IDrataliaTraceEvent eventEntity)
        {
            LoadBlocksResult = loadBlocksResult;
            MetaData = metaData;
            Data = data;
            EventEntity = eventEntity;
        }

        public bool LoadBlocksResult { get; set; }
        public IList<SQLInfoColumnEntity> MetaData { get; set; }
        public List<string[]> Data { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
