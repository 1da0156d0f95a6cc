namespace BICoreModels.Views
{
    /// <summary>
    /// One group's authorization on a single command-center element, with the role given and the
    /// display and edit levels.
    /// </summary>
    public class GroupProcessAuthorizationView
    {
        /// <summary>
        /// ID of the group
        /// </summary>
        public string GroupID { get; set; }

        /// <summary>
        /// Id of the element
        /// </summary>
        public int ProcessID { get; set; }

        /// <summary>
        /// Name of the element
        /// </summary>
        public string ProcessName { get; set; }

        /// <summary>
        /// Id of the role
        /// </summary>
        public string ProcessRoleID { get; set; }

        /// <summary>
        /// Name of the role
        /// </summary>
        public string ProcessRoleName { get; set; }

        /// <summary>
        /// Display Level for the authorization element
        /// </summary>
        public int DisplayLevel { get; set; }

        /// <summary>
        /// Edit level for the authorization element
        /// </summary>
        public int EditLevel { get; set; }

        /// <summary>
        /// If the element is authorized or not
        /// </summary>
        public bool IsAuthorized { get; set; }
    }
}
