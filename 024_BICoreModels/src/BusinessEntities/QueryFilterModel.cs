using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A node of a query's filter tree. A Group joins its Children with GroupType (And, Or); a
    /// Filter compares FieldKeyInScript with Values through Operator, a BaseQueryFilterOperationSimple name.
    /// </summary>
    public class QueryFilterModel
    {
        public QueryFilterType Type { get; set; }
        public QueryFilterGroupType GroupType { get; set; }
        public List<QueryFilterModel> Children { get; set; }
        public string FieldKeyInScript { get; set; }
        public string Operator { get; set; }
        public List<string> Values { get; set; }
    }
}
