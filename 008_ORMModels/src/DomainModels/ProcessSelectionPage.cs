/*
 * Describes a selection page of a process, identified by Id and ProcessId, with its fields in a
 * list that starts empty; string properties default to empty.
 */
using System.Collections.Generic;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class ProcessSelectionPage : IAggregateRoot
    {
        public string Id { get; set; } = string.Empty;
        public string ProcessId { get; set; } = string.Empty;
        public string Description { get; set; } = string.Empty;

        public List<ProcessSelectionPageField> Fields { get; set; } = new List<ProcessSelectionPageField>();
    }
}
