namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold the group information
    /// </summary>
    public class GroupEntityView
    {
        #region "Properties"

        /// <summary>
        /// Id of the group
        /// </summary>
        public string GroupId { get; set; }

        /// <summary>
        /// Gropu name
        /// </summary>
        public string GroupName { get; set; }

        /// <summary>
        /// Description of the group
        /// </summary>
        public string Description { get; set; }

        #endregion "Properties"
    }
}
