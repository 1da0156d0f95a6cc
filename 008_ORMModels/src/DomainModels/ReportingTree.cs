/*
 * Names a reporting tree and lists its filters; Filters has no initializer and is null until
 * assigned.
 */
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class ReportingTree : IAggregateRoot
    {
        public string Id { get; set; }
        public string Description { get; set; }
        public List<ReportingTreeFilter> Filters { get; set; }
    }
}
