/*
 * Describes one reporting tree node by tree ID, parent ID, description, tab name, order, comment,
 * distributable flag and node type, with no filter values attached.
 */
namespace BICoreModels.ViewModels
{
    public class ReportingTreeNodeDescriptionViewModel
    {
        public string Id { get; set; }

        public string ReportingTreeId { get; set; }

        public string ParentId { get; set; }

        public string Description { get; set; }

        public string TabName { get; set; }

        public int NodeOrder { get; set; }

        public string NodeComment { get; set; }

        public bool IsDistributable { get; set; }

        public ReportingTreeNodeType Type { get; set; }
    }
}
