namespace BICoreModels.Views
{
    /// <summary>
    /// The process authorized user view class
    /// </summary>
    public class ProcessAuthorizedUserView
    {
        /// <summary>
        /// Gets and sets the user id
        /// </summary>
        public string UserID { get; set; }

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
        /// Gets and sets the user name
        /// </summary>
        public string UserName { get; set; }

        /// <summary>
        /// Gets and sets the user name
        /// </summary>
        public string Name { get; set; }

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
