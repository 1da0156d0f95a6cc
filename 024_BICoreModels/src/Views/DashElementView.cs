namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold the elements in the dashboard
    /// </summary>
    public class DashElementView
    {
        /// <summary>
        /// Id of the element
        /// </summary>
        public int ID { get; set; }

        /// <summary>
        /// Description of the element
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Sequence number of the element
        /// </summary>
        public int Sequence { get; set; }

        /// <summary>
        /// Type of the element (title, window, separator)
        /// </summary>
        public string ItemType { get; set; }

        /// <summary>
        /// Id of the owner
        /// </summary>
        public string OwnerId { get; set; }

        /// <summary>
        /// Owner name
        /// </summary>
        public string OwnerName { get; set; }

        /// <summary>
        /// Type of on open action
        /// </summary>
        public OnOpenType OnOpen { get; set; }

        /// <summary>
        /// Element id for the on open actionS
        /// </summary>
        public string OnOpenElementId { get; set; }

        /// <summary>
        /// Publish type
        /// </summary>
        public string PublishFor { get; set; }

        /// <summary>
        /// Publish type item
        /// </summary>
        public string PublishForName { get; set; }

        /// <summary>
        /// If element is locked
        /// </summary>
        public decimal IsLockedView { get; set; }

        /// <summary>
        /// Parent element id
        /// </summary>
        public int ParentId { get; set; }

        /// <summary>
        /// Field to use to display only specific types of Dashboards or navigators
        /// </summary>
        public string ViewSubType { get; set; }
    }
}
