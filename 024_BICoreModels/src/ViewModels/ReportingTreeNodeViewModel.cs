/*
 * Carries the same node fields as ReportingTreeNodeDescriptionViewModel plus the node's list of
 * filter values. That list stays null until it is assigned.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class ReportingTreeNodeViewModel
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

        public List<ReportingTreeFilterValueViewModel> FilterValues { get; set; }
    }
}
