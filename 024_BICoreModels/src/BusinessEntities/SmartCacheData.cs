using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// One batch of query rows, each row a list of cell texts. Error is set instead of rows when the
    /// query failed; WasCancelled when the query was cancelled before all rows were read.
    /// </summary>
    public class SmartCacheData
    {
        public List<List<string>> Data { get; set; }
        public bool HasMoreData { get; set; }
        public bool WasCancelled { get; set; }
        public string Error { get; set; }
    }
}
