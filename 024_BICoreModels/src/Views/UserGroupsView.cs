namespace BICoreModels.Views
{
    /// <summary>
    /// One row pairing a user with a group; IsAuthorized tells whether the user is already a
    /// member.
    /// </summary>
    public class UserGroupsView
    {
        /// <summary>
        /// The user ID of the user
        /// </summary>
        public string UserID { get; set; }

        /// <summary>
        /// Gets and sets the group ID
        /// </summary>
        public string GroupID { get; set; }

        /// <summary>
        /// Gets and sets the group name
        /// </summary>
        public string GroupName { get; set; }

        /// <summary>
        /// Gets and sets the general role name
        /// </summary>
        public string GeneralRoleName { get; set; }

        /// <summary>
        /// Gets and sets the description
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Gets and sets if you are already member of the group
        /// </summary>
        public bool IsAuthorized { get; set; }
    }
}
