namespace BICoreModels.Views
{
    /// <summary>
    /// The view process authorized group class
    /// </summary>
    public class ProcessAuthorizedGroupView
    {
        /// <summary>
        /// Gets and sets the group id
        /// </summary>
        public string GroupID { get; set; }

        /// <summary>
        /// Gets and sets the process id
        /// </summary>
        public int ProcessID { get; set; }

        /// <summary>
        /// Gets and sets the process role id
        /// </summary>
        public string ProcessRoleID { get; set; }

        /// <summary>
        /// Gets and sets the display level
        /// </summary>
        public int DisplayLevel { get; set; }

        /// <summary>
        /// Gets and sets the edit level
        /// </summary>
        public int EditLevel { get; set; }

        /// <summary>
        /// Gets and sets the group name
        /// </summary>
        public string GroupName { get; set; }

        /// <summary>
        /// Gets and sets the group description
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Gets and sets the process role name
        /// </summary>
        public string ProcessRoleName { get; set; }

        /// <summary>
        /// Gets and sets is authorized
        /// </summary>
        public bool IsAuthorized { get; set; }
    }
}
