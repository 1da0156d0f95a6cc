using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// An aggregate query over one process of an environment: the fields to read (with their
    /// aggregation), the filter tree, group by, order by, TOP and DISTINCT. A null Top reads every row.
    /// </summary>
    public class QueryAggregateModel
    {
        public string EnvId { get; set; }
        public string ParentProcessId { get; set; }
        public string ProcessId { get; set; }
        public bool Distinct { get; set; }
        public int? Top { get; set; }
        public string LoggingTrackingId { get; set; }
        public List<QueryFieldModel> Fields { get; set; } = new List<QueryFieldModel>();
        public List<string> GroupBy { get; set; } = new List<string>();
        public List<QueryOrderByModel> OrderBy { get; set; } = new List<QueryOrderByModel>();
        public QueryFilterModel RootFilterGroup { get; set; }
    }
}
