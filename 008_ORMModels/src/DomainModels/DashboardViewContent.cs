/*
 * Attaches a view, its process and the view's content to a dashboard, together with the filter
 * values selected for that view.
 */
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.DomainModel;
using Insight.Database;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    public class DashboardViewContent  : IAggregateRoot
    {
        private string dashboardId;
        private string viewId;
        private string processId;
        /// <summary>
        /// ViewContent starts as null; SelectedValues starts as an empty set that compares its
        /// items by reference.
        /// </summary>
        private ViewEntity viewContent;
        private HashSet<DashboardFilteringValue> selectedValues = new HashSet<DashboardFilteringValue>();
        

        public DashboardViewContent()
        {
        }

        /// <summary>
        /// Parent key for the Insight.Database mapping, although Dashboard.ViewsContent, which
        /// holds this type, has no ChildRecords attribute.
        /// </summary>
        [ParentRecordId]
        public string DashboardId
        {
            get { return dashboardId; }
            set { dashboardId = value; }
        }
        public string ViewId
        {
            get { return viewId; }
            set { viewId = value; }
        }
        public string ProcessId
        {
            get { return processId; }
            set { processId = value; }
        }
        public ViewEntity ViewContent
        {
            get { return viewContent; }
            set { viewContent = value; }
        }

        public HashSet<DashboardFilteringValue> SelectedValues
        {
            get { return selectedValues; }
            set { selectedValues = value; }
        }
    }
}
