/*
 * An aggregate root that pairs a process ID with its selection pages. Both default to empty, the
 * ID to an empty string and the pages to an empty list. The full constructor copies the given
 * pages into a new list, so later changes to the caller's sequence do not show up here.
 */
using BICoreModels.DomainModel;
using ORMModels.DomainModels;
using Shared.Objects;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Diagnostics.CodeAnalysis;
using System.Linq;

namespace ORMModels.Views
{
    public class SelectionPagesByProcessModel : IAggregateRoot
    {
        public string ProcessId { get; set; } = string.Empty;
        public List<ProcessSelectionPage> SelectionPages { get; set; } = new();
        public SelectionPagesByProcessModel() { }

        [SetsRequiredMembers]
        public SelectionPagesByProcessModel(string processId, IEnumerable<ProcessSelectionPage> selectionPages)
        {
            ProcessId = processId;
            SelectionPages = selectionPages.OrEmptyIfNull().ToList();
        }
    }
}
