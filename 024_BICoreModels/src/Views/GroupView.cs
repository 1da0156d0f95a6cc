namespace BICoreModels.Views
{
    /// <summary>
    /// Group User View Model
    /// </summary>
    public class GroupView
    {
        /// <summary>
        /// Group Id property
        /// </summary>
        public string GroupID { get; set; }

        /// <summary>
        /// Group name
        /// </summary>
        public string GroupName { get; set; }

        /// <summary>
        /// Description of the group
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// The display level of the group
        /// </summary>
        public int DisplayLevel { get; set; }

        /// <summary>
        /// The edit level of the group
        /// </summary>
        public int EditLevel { get; set; }

        /// <summary>
        /// The combination option for the group
        /// </summary>
        public string CombinationOption { get; set; }

        /// <summary>
        /// Role Id property
        /// </summary>
        public string DefaultProcessRoleID { get; set; }

        /// <summary>
        /// Role name property
        /// </summary>
        public string DefaultProcessRoleName { get; set; }

        /// <summary>
        /// Role description
        /// </summary>
        public string DefaultProcessRoleDescription { get; set; }
    }
}
