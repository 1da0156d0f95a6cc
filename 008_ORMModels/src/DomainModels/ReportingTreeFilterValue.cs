/*
 * Ties one value and its status to a reporting tree node and a filter by their string ids.
 */
using BICoreModels;

namespace ORMModels.DomainModels
{
    public class ReportingTreeFilterValue
    {
        public string NodeId { get; set; }
        public string FilterId { get; set; }
        public string Value { get; set; }
        public ReportingTreeNodeValueStatus NodeValueStatus { get; set; }
    }
}
