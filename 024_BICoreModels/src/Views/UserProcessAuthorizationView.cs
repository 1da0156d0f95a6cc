namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold the view model of authorized user for a specific process/folder/report/dashboard
    /// </summary>
    public class UserProcessAuthorizationView
    {
        /// <summary>
        /// The user ID of the user
        /// </summary>
        public string UserID { get; set; }

        /// <summary>
        /// The ID of the element
        /// </summary>
        public int ProcessID { get; set; }

        /// <summary>
        /// Filter view process name property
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
        /// Display level property
        /// </summary>
        public int DisplayLevel { get; set; }

        /// <summary>
        /// Edit level property
        /// </summary>
        public int EditLevel { get; set; }

        /// <summary>
        /// If authorized or not
        /// </summary>
        public bool IsAuthorized { get; set; }
    }
}
