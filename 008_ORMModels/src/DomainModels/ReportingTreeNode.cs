/*
 * One node of a reporting tree, linked to its tree and parent by string ids, with order, tab name,
 * comment, distributable flag, type and per-filter values. FilterValues has no initializer and is
 * null until assigned.
 */
using System;
using System.Collections.Generic;
using BICoreModels;

namespace ORMModels.DomainModels
{
    public class ReportingTreeNode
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
        public List<ReportingTreeFilterValue> FilterValues { get; set; }
    }
}
