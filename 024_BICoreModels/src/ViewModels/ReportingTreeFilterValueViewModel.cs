/*
 * Links one tree node to one filter, with the value set there and a node value status.
 */
namespace BICoreModels.ViewModels
{
    public class ReportingTreeFilterValueViewModel
    {
        public string NodeId { get; set; }

        public string FilterId { get; set; }

        public string Value { get; set; }
        public ReportingTreeNodeValueStatus NodeValueStatus { get; set; }
    }
}
