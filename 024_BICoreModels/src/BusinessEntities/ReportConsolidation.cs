/*
 * Describes how several items are merged into one consolidated report: page setup, multilingual
 * name and cover page HTML, options for table of contents and cover page, and the ordered items.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ReportConsolidation
    {
        /// <summary>
        /// Created up front with its own defaults, while Name, CoverPageHTML and Items start as
        /// null.
        /// </summary>
        public ConsolidationPageSetup PageSetup { get; set; } = new ConsolidationPageSetup();
        public string Id { get; set; }
        public List<MultilangResourceEntity> Name { get; set; }
        public List<MultilangResourceEntity> CoverPageHTML { get; set; }
        public bool TableOfContents { get; set; }
        public bool CoverPageEnabled { get; set; }
        public List<ReportConsolidationItem> Items { get; set; }
    }
    /// <summary>
    /// One entry of a consolidation, pointing to an item with its process and environment names,
    /// its consolidation type and display texts.
    /// </summary>
    public class ReportConsolidationItem
    {
        public string Id { get; set; }
        public string ConsolidationId { get; set; }
        public string ItemId { get; set; }
        public string ItemName { get; set; }
        public string ProcessName { get; set; }
        public string EnvironmentName { get; set; }
        public DistributionConsolidationType ConsolidationType { get; set; }
        public string ConsolidationTypeDisplay { get; set; }
        public string ViewTypeDisplay { get; set; }
        /// <summary>
        /// Gives the item's place in the consolidated report; nothing here enforces unique or
        /// gap-free values.
        /// </summary>
        public int Sequence { get; set; }
    }
}
