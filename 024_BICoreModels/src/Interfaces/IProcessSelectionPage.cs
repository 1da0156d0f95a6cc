/*
 * A selection page aggregate for a process: IDs, a description and a temporary description, plus
 * its fields with add, count, indexed get and clear operations.
 */
namespace BICoreModels.Interfaces
{
    using System.Collections.Generic;
    using BICoreModels.BusinessEntities;
    using BICoreModels.DomainModel;

    public interface IProcessSelectionPage : IAggregateRoot
    {
        string Id { get; set; }

        string ProcessId { get; set; }

        string Description { get; set; }

        string DescriptionTemp { get; set; }

        /// <summary>
        /// Fields exposes concrete entities, while AddField and GetField use the
        /// IProcessSelectionPageField interface.
        /// </summary>
        List<ProcessSelectionPageFieldEntity> Fields { get; }

        void AddField(IProcessSelectionPageField processSelectionPageField);

        int FieldsCount();

        IProcessSelectionPageField GetField(int index);

        void ClearAll();
    }
}
