using System;

namespace BICoreModels.Views
{
    /// <summary>
    /// Class to store view information
    /// </summary>
    public class CommandCenterView
    {
        /// <summary>
        /// Id of the view
        /// </summary>
        public int ID { get; set; }

        /// <summary>
        /// Description of the view
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Sequence of the folder
        /// </summary>
        public int Sequence { get; set; }

        /// <summary>
        /// Id of the parent
        /// </summary>
        public int ParentId { get; set; }

        /// <summary>
        /// Type of the view (analysis, report, dashboard, navigator, custom page)
        /// </summary>
        public string ViewType { get; set; }

        /// <summary>
        /// Item type (process, folder, view)
        /// </summary>
        public string ItemType { get; set; }

        /// <summary>
        /// Id of the parent process
        /// </summary>
        public int ParentProcessId { get; set; }

        /// <summary>
        /// Id of the view owner
        /// </summary>
        public string OwnerId { get; set; }

        /// <summary>
        /// Name of the view owner
        /// </summary>
        public string OwnerName { get; set; }

        /// <summary>
        /// For which view is published (all users, group, or top or bottom parts for a report)
        /// </summary>
        public string PublishFor { get; set; }

        /// <summary>
        /// In the case of group publication, this holds the group name
        /// </summary>
        public string PublishForName { get; set; }

        /// <summary>
        /// If view or folder is locked
        /// </summary>
        public decimal IsLockedView { get; set; }


        /// <summary>
        /// Field to use to display only specific types of Dashboards or navigators
        /// </summary>
        public string ViewSubType { get; set; }

        #region Constructor(s)
        /// <summary>
        /// Default constructor
        /// </summary>
        public CommandCenterView()
        {

        }
        #endregion
    }
}
