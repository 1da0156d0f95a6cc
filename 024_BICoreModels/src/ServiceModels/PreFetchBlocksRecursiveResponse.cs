/*
 * Prefetch result: a flag, aggregate strings, a data length, a data-limit flag, a trace event, and
 * metadata.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class PreFetchBlocksRecursiveResponse
    {
        public PreFetchBlocksRecursiveResponse()
        { }

        /// <summary>
        /// Sets every property except Metadata, which stays null unless it is assigned afterward.
        /// </summary>
        public PreFetchBlocksRecursiveResponse(bool preFetchBlocksRecursiveResult,
            string[] aggregateData, int dataLength, IDrataliaTraceEvent eventEntity, bool isDataLimitReached)
        {
            PreFetchBlocksRecursiveResult = preFetchBlocksRecursiveResult;
            AggregateData = aggregateData;
            DataLength = dataLength;
            EventEntity = eventEntity;
            IsDataLimitReached = isDataLimitReached;
        }

        public bool PreFetchBlocksRecursiveResult { get; set; }
        public string[] AggregateData { get; set; }
        /// <summary>
        /// A single count; the rows themselves are not returned here.
        /// </summary>
        public int DataLength { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
        public bool IsDataLimitReached { get; set; }
        public SQLInfoColumnEntity[] Metadata { get; set; }
    }
}
