/*
 * Carries one call that loads a view's data in blocks, with some groups expanded. The request
 * sends the process, its view, a block size and the ordered group keys to expand. The response
 * returns the first block as string rows with column metadata, aggregates, pivot data and a best
 * OLAP slice. It also returns a StatementToken, which LoadNextRecordBlockRequest and
 * PreFetchBlocksRecursiveRequest send back to continue on the same statement.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadBlocksForViewRecursiveRequest
    {
        public LoadBlocksForViewRecursiveRequest()
        {
        }

        /// <summary>
        /// Takes seven positional arguments, three of them strings in the order token, environment,
        /// data source.
        /// </summary>
        public LoadBlocksForViewRecursiveRequest(string loginToken, string envID, string dsid, int blockSize, BIProcess process,
            ViewEntity processView,
            string[] expandOrderedGroups)
        {
            LoginToken = loginToken;
            EnvID = envID;
            Dsid = dsid;
            BlockSize = blockSize;
            Process = process;
            ProcessView = processView;
            ExpandOrderedGroups = expandOrderedGroups;
        }

        public string LoginToken { get; set; }
        public string EnvID { get; set; }
        public string Dsid { get; set; }
        /// <summary>
        /// An int with no range check; its meaning for zero or negative values is left to the
        /// receiver.
        /// </summary>
        public int BlockSize { get; set; }
        public BIProcess Process { get; set; }
        public ViewEntity ProcessView { get; set; }
        /// <summary>
        /// Ordered list of group keys; order is preserved because it is an array, and null and
        /// empty are both possible.
        /// </summary>
        public string[] ExpandOrderedGroups { get; set; }
    }

    public class LoadBlocksForViewRecursiveResponse
    {
        public LoadBlocksForViewRecursiveResponse()
        {
        }

        /// <summary>
        /// Eleven positional arguments, with two booleans far apart (isThereDataToLoad and
        /// isDataLimitReached). Keep that order when calling, because swapping the two still
        /// compiles.
        /// </summary>
        public LoadBlocksForViewRecursiveResponse(bool loadBlocksForViewRecursiveResult, string[][] data,
            SQLInfoColumnEntity[] metaData,
            string[] aggregateData, PivotEntity pivotData, string statementToken,
            CaltetixCultureInfo currentServerCulture,
            bool isThereDataToLoad, IDrataliaTraceEvent eventEntity, OlapCubeBestSliceView bestSlice, bool isDataLimitReached)
        {
            LoadBlocksForViewRecursiveResult = loadBlocksForViewRecursiveResult;
            Data = data;
            MetaData = metaData;
            AggregateData = aggregateData;
            PivotData = pivotData;
            StatementToken = statementToken;
            CurrentServerCulture = currentServerCulture;
            IsThereDataToLoad = isThereDataToLoad;
            EventEntity = eventEntity;
            BestSlice = bestSlice;
            IsDataLimitReached = isDataLimitReached;
        }

        public bool LoadBlocksForViewRecursiveResult { get; set; }
        public string[][] Data { get; set; }
        public SQLInfoColumnEntity[] MetaData { get; set; }
        public string[] AggregateData { get; set; }
        public PivotEntity PivotData { get; set; }
        /// <summary>
        /// Opaque string that later block and prefetch requests send back unchanged.
        /// </summary>
        public string StatementToken { get; set; }
        public CaltetixCultureInfo CurrentServerCulture { get; set; }
        /// <summary>
        /// True when more rows remain to be fetched after this block.
        /// </summary>
        public bool IsThereDataToLoad { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
        public OlapCubeBestSliceView BestSlice { get; set; }
        /// <summary>
        /// Separate from IsThereDataToLoad: a limit being reached and more data remaining are
        /// reported independently.
        /// </summary>
        public bool IsDataLimitReached { get; set; }
    }
}
