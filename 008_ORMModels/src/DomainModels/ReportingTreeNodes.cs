/*
 * Carries the nodes of one reporting tree, named by ReportingTreeId; Nodes is null until assigned.
 */
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class ReportingTreeNodes : IAggregateRoot
    {
        public string ReportingTreeId { get; set; }
        public List<ReportingTreeNode> Nodes { get; set; }
    }
}
