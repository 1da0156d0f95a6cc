/*
 * Adds a height to ReportItem for a title block; the ReportItem constructor handles all ids,
 * layout values and translations before the height is set.
 */
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.BusinessEntities;

namespace ORMModels.DomainModels
{

    public class ReportTitle : ReportItem
    {
        private int height;

        public ReportTitle()
        {
        }

        /// <summary>
        /// Report's copying constructor calls this with the new report id and the old one.
        /// </summary>
        public ReportTitle(string id, string reportId, string oldReportId, int height, string description, int itemOrder, int topMargin,
                           bool isBreakPage, ContentType itemType, List<MultilangResourceEntity> multilangResources) : base(id, reportId, oldReportId,
                                     description, itemOrder, topMargin, isBreakPage, itemType, multilangResources)
        {
            this.Height = height;
        }

        public int Height { get => this.height; set => this.height = value; }

    }
}
