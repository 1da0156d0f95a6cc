namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold a simplified version of user that currently has an active session
    /// </summary>
    public class SimplifiedUserEntityView
    {
        /// <summary>
        /// A reduced set of user fields, without the settings and flags held in UserEntityView.
        /// </summary>
        public string UserID { get; set; }

        public string UserName { get; set; }

        public string Name { get; set; }

        public string Description { get; set; }

        public string WindowsDomainName { get; set; }
    }
}
