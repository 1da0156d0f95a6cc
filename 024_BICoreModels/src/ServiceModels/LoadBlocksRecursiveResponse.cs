/*
 * Result of a recursive block load. It gives a success flag, a StatementToken for later requests
 * on the same statement, and the command text as it was processed. It also gives column metadata,
 * rows as a list of string arrays, and a trace event.
 */
using System.Collections.Generic;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadBlocksRecursiveResponse
    {
        public LoadBlocksRecursiveResponse()
        { }

        /// <summary>
        /// Stores the arguments as given; a null data list stays null rather than becoming empty.
        /// </summary>
        public LoadBlocksRecursiveResponse(bool loadBlocksRecursiveResult, string statementToken,
            string processedCommandText,  IList<SQLInfoColumnEntity> metaData,
            List<string[]> data, IDrataliaTraceEvent eventEntity)
        {
            LoadBlocksRecursiveResult = loadBlocksRecursiveResult;
            StatementToken = statementToken;
            ProcessedCommandText = processedCommandText;
            MetaData = metaData;
            Data = data;
            EventEntity = eventEntity;
        }

        public bool LoadBlocksRecursiveResult { get; set; }
        public string StatementToken { get; set; }
        /// <summary>
        /// Holds the statement text the server reports as processed, which may differ from the
        /// request's Statement.
        /// </summary>
        public string ProcessedCommandText { get; set; }
        public IList<SQLInfoColumnEntity> MetaData { get; set; }
        public List<string[]> Data { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
