using BICoreModels.BusinessEntities;
using BICoreModels.ViewModels;
using System;
using System.Collections.Generic;

namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold the workbook information
    /// </summary>
    public class WorkbookView
    {
        /// <summary>
        /// Id of the resource
        /// </summary>
        public string Id { get; set; } = String.Empty;

        /// <summary>
        /// Parent Id of the resource
        /// </summary>
        public string ParentId { get; set; } = String.Empty;

        /// <summary>
        /// Sequence of the element
        /// </summary>
        public int Sequence { get; set; }

        /// <summary>
        /// OwnerId of the workbook
        /// </summary>
        public string OwnerId { get; set; } = String.Empty;

        /// <summary>
        /// Owner name
        /// </summary>
        public string OwnerName { get; set; }

        /// <summary>
        /// Type of the element
        /// </summary>
        public NavigatorElementType NavigatorElementType { get; set; }

        /// <summary>
        /// On Open element Id
        /// </summary>
        public string OnOpenId { get; set; } = String.Empty;

        /// <summary>
        /// On Open type
        /// </summary>
        public OnOpenType OnOpenType { get; set; }

        /// <summary>
        /// Publication type for Workbook
        /// </summary>
        public PublishType PublishType { get; set; } = PublishType.None;

        /// <summary>
        /// If element is locked
        /// </summary>
        public bool IsLocked { get; set; }

        /// <summary>
        /// Description of the element
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Reporting Tree Id
        /// </summary>
        public string ReportingTreeId { get; set; } = String.Empty;

        /// <summary>
        /// The workbook content as a string; WorkbookViewDataMetadata carries it as bytes instead.
        /// </summary>
        public string Data { get; set; }

        /// <summary>
        /// Undefined until the file type is known.
        /// </summary>
        public WorkbookFileType FileType { get; set; } = WorkbookFileType.Undefined;

        /// <summary>
        /// The lists start out empty rather than null, so callers can add to them or loop over them
        /// without a null check; code that replaces a list may still set it to null.
        /// </summary>
        public List<BasicGroupView> PublishedGroups { get; set; } = new List<BasicGroupView>();

        public List<WorkbookDescriptionTranslation> Translations { get; set; } = new List<WorkbookDescriptionTranslation>();

        public List<WorkbookDrillDownProfile> DrillDownProfiles { get; set; } = new List<WorkbookDrillDownProfile>();

        /// <summary>
        /// No default is given, so this stays null until it is set.
        /// </summary>
        public WorkbookMetaData MetaData { get; set; }
    }
}
