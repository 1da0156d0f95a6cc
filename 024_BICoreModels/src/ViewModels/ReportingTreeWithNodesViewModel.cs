/*
 * Bundles one reporting tree's header and filters with the list of its nodes.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class ReportingTreeWithNodesViewModel
    {
        public ReportingTreeViewModel ReportingTree { get; set;}

        public List<ReportingTreeNodeViewModel> ReportingTreeNodes { get; set; }
    }
}
