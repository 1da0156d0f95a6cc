namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold the general role information
    /// </summary>
    public class GeneralRoleView
    {
        #region "Properties"

        /// <summary>
        /// Id of the role
        /// </summary>
        public string RoleId { get; set; }

        /// <summary>
        /// Role name
        /// </summary>
        public string RoleName { get; set; }

        /// <summary>
        /// Description of the role
        /// </summary>
        public string Description { get; set; }

        #endregion "Properties"
    }
}
