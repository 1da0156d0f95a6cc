/*
 * Holds a process's selection page: its ids, descriptions and field list, with index access,
 * adding, clearing and copying. The copy constructor shares the source's field objects, while
 * DeepCopy copies each field. Only DeepCopy therefore gives a page that can be edited without
 * touching the original.
 */
#region

using System.Collections.Generic;
using System.Linq;
using BICoreModels.DomainModel;
using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessSelectionPageEntity : IProcessSelectionPage, IAggregateRoot
    {
        public ProcessSelectionPageEntity()
        {
            Fields = new List<ProcessSelectionPageFieldEntity>();
        }

        public ProcessSelectionPageEntity(IProcessSelectionPage sp)
        {
            Id = sp.Id;
            ProcessId = sp.ProcessId;
            Description = sp.Description;
            DescriptionTemp = sp.DescriptionTemp;
            Fields = new List<ProcessSelectionPageFieldEntity>();

            // AddRange adds the same field instances, so a change made to a field through either
            // page shows in both. A null source list leaves this page empty.
            if (sp.Fields != null)
                Fields.AddRange(sp.Fields);
        }

        public string Id { get; set; } = string.Empty;

        public string ProcessId { get; set; } = string.Empty;

        public string Description { get; set; } = string.Empty;

        public string DescriptionTemp { get; set; } = string.Empty;

        public List<ProcessSelectionPageFieldEntity> Fields { get; set; }

        public int FieldsCount()
        {
            return Fields.Count;
        }

        /// <summary>
        /// The index must lie between 0 and FieldsCount() - 1; outside that range the list throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        public IProcessSelectionPageField GetField(int index)
        {
            return Fields[index];
        }

        public void AddField(IProcessSelectionPageField processSelectionPageField)
        {
            // The as cast stores any implementation other than ProcessSelectionPageFieldEntity as
            // a null entry.
            Fields.Add(processSelectionPageField as ProcessSelectionPageFieldEntity);
        }

        public void ClearAll()
        {
            // Assigns a new list rather than clearing the old one, so code still holding the
            // previous list keeps its entries.
            Fields = null;
            Fields = new List<ProcessSelectionPageFieldEntity>();
        }

        public ProcessSelectionPageEntity DeepCopy()
        {
            var copy = new ProcessSelectionPageEntity();
            copy.Description = Description;
            copy.DescriptionTemp = DescriptionTemp;
            copy.Id = Id;
            copy.ProcessId = ProcessId;

            if (Fields != null)
                copy.Fields = Fields.Select(f => f.DeepCopy()).ToList();

            return copy;
        }
    }
}
