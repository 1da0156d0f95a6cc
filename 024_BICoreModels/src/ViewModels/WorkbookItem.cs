/*
 * One workbook navigator item: its ID, parent, order, owner, on-open behaviour, publishing, lock
 * state, translations, drill-down profiles, file type, data and metadata.
 */
using System.Collections.Generic;
using BICoreModels.DomainModel;
using BICoreModels.Enums;
using BICoreModels.BusinessEntities;
using BICoreModels.ViewModels;

namespace BICoreModels.ViewModels
{
    public class WorkbookItem : IAggregateRoot
    {
        public string Id { get; set; } = string.Empty;
        /// <summary>
        /// The collections start empty, so an item without translations, groups or profiles still
        /// has lists to loop over.
        /// </summary>
        public List<WorkbookDescriptionTranslation> Translations { get; set; }= new List<WorkbookDescriptionTranslation>();
        public string ParentId { get; set; } = string.Empty;
        public int Sequence { get; set; }
        public NavigatorElementType NavigatorElementType { get; set; }
        public string OwnerId { get; set; } = string.Empty;
        public string OnOpenId { get; set; } = string.Empty;
        public OnOpenType OnOpenType { get; set; }
        /// <summary>
        /// Items start unpublished until a publish type is set.
        /// </summary>
        public PublishType PublishType { get; set; } = BICoreModels.PublishType.None;
        public List<GroupPublishedWorkbook> PublishedGroups { get; set; } = new List<GroupPublishedWorkbook>();
        public string ReportingTreeId { get; set; } = string.Empty;
        public bool IsLocked { get; set; }
        /// <summary>
        /// Description, Data and Metadata have no default and start null.
        /// </summary>
        public string Description { get; set; }
        public List<WorkbookDrillDownProfile> DrillDownProfiles { get; set; } = new List<WorkbookDrillDownProfile>();
        /// <summary>
        /// The file type starts as Undefined until a real type is assigned.
        /// </summary>
        public WorkbookFileType FileType { get; set; } = WorkbookFileType.Undefined;
        public string Data { get; set; }
        public WorkbookMetaData Metadata { get; set; }

        public WorkbookItem()
        {
        }
    }
}
