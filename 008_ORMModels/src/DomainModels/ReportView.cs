/*
 * Places a view in a report, adding a view id, a process id, a master flag and the ViewEntity
 * itself to the shared ReportItem data.
 */
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.BusinessEntities;

namespace ORMModels.DomainModels
{
    public class ReportView : ReportItem
    {
        private bool isMaster;
        
        /// <summary>
        /// Has no initializer, so it is null after the parameterless constructor even though View
        /// is declared non-nullable.
        /// </summary>
        private ViewEntity view;

        private string viewId = string.Empty;

        private string processId = string.Empty;

        public ReportView()
        {
        }

        /// <summary>
        /// The ReportItem constructor runs first and rewrites the translations; the ViewEntity
        /// passed in is stored as the same reference, not rebuilt.
        /// </summary>
        public ReportView(string viewId, string processId, ViewEntity view, bool isMaster, string id, string reportId, string oldReportId, string description,
            int itemOrder, int topMargin, bool isBreakPage, ContentType itemType, List<MultilangResourceEntity> multilangResources) :
                      base(id, reportId, oldReportId, description, itemOrder, topMargin, isBreakPage, itemType, multilangResources)
        {
            this.ViewId = viewId;
            this.ProcessId = processId;
            this.IsMaster = isMaster;
            this.View = view;
        }

        public string? ViewId { get => viewId; set => viewId = value; }

        public string? ProcessId { get => processId; set => processId = value; }

        public bool IsMaster { get => isMaster; set => isMaster = value; }

        public ViewEntity View { get => view; set => view = value; }
    }
}
