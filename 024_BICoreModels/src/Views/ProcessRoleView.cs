namespace BICoreModels.Views
{
    /// <summary>
    /// The process role view
    /// </summary>
    public class ProcessRoleView
    {
        /// <summary>
        /// Gets and sets the roleId
        /// </summary>
        public string RoleID { get; set; }

        /// <summary>
        /// Gets and sets the role name
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// Gets and sets the role description
        /// </summary>
        public string Description { get; set; }
    }
}
