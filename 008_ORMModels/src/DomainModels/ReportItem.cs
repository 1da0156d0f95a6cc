/*
 * Base for items placed in a report, such as titles, views and custom calculations, holding order,
 * top margin, page-break flag, content type and translated descriptions. Its constructor is the
 * shared copying step for those items. It sets the ids and layout values, then rebuilds each
 * translation with a new GUID and with oldReportId replaced by reportId in its text.
 */
using System;
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.DomainModel;
using Insight.Database;
using Shared.Objects;

namespace ORMModels.DomainModels
{
    public class ReportItem : Entity<string>, IAggregateRoot
    {
        private int itemOrder;

        private int topMargin;

        private bool isBreakPage;

        private ContentType itemType;

        private string reportId = string.Empty;

        private string description = string.Empty;

        private List<MultilangResourceEntity> multiLangResources = new();

        public ReportItem()
        {
        }

        /// <summary>
        /// Called by the subclass constructors. reportId is stored, while oldReportId is used only
        /// for the text rewrite.
        /// </summary>
        public ReportItem(string id, string reportId, string oldReportId, string description, int itemOrder, int topMargin,
            bool isBreakPage, ContentType itemType, List<MultilangResourceEntity> multilangResources)
        {
            this.ID = id;
            this.Description = description;
            this.ReportId = reportId;
            this.Description = description;
            this.ItemOrder = itemOrder;
            this.TopMargin = topMargin;
            this.IsBreakPage = isBreakPage;
            this.ItemType = itemType;
            foreach (MultilangResourceEntity resEntity in multilangResources.OrEmptyIfNull())
            {
                // ProcessId takes the report id and RefId takes this item's id, so the
                // translations point at the copy. For oldReportId R1 and reportId R2, "Total R1"
                // becomes "Total R2". A null or empty oldReportId makes String.Replace throw for
                // any non-null Description.
                MultiLangResources.Add(new MultilangResourceEntity
                {
                    ID = Guid.NewGuid().ToString(),
                    Description = resEntity.Description?.Replace(oldReportId, reportId),
                    LanguageId = resEntity.LanguageId,
                    ProcessId = reportId,
                    RefId = id,
                    ResourceType = resEntity.ResourceType
                });
            }
        }

        /// <summary>
        /// The setter runs Asserter.AssertArgumentNotNull before storing the value in the Entity
        /// base.
        /// </summary>
        [RecordId]
        public string ID
        {
            get => base.Id;
            set
            {
                Asserter.AssertArgumentNotNull(value, "ID can not be null.");
                base.Id = value;
            }
        }

        public string ReportId { get => reportId; set => reportId = value; }

        public string? Description { get => description; set => description = value; }

        public int ItemOrder { get => this.itemOrder; set => this.itemOrder = value; }

        public int TopMargin { get => this.topMargin; set => this.topMargin = value; }

        public bool IsBreakPage { get => this.isBreakPage; set => this.isBreakPage = value; }

        public ContentType ItemType { get => this.itemType; set => this.itemType = value; }

        /// <summary>
        /// ChildRecords lets Insight.Database fill this list as child records of the item.
        /// </summary>
        [ChildRecords]
        public List<MultilangResourceEntity>? MultiLangResources { get => multiLangResources; set => multiLangResources = value; }
    }
}
