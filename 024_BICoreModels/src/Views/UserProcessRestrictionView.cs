namespace BICoreModels.Views
{
    /// <summary>
    /// ProcessID is a string here, unlike the int in ProcessUserRestrictionView.
    /// </summary>
    public class UserProcessRestrictionView
    {
        /// <summary>
        /// The user ID of the user
        /// </summary>
        public string UserID { get; set; }

        /// <summary>
        /// The process id
        /// </summary>
        public string ProcessID { get; set; }

        /// <summary>
        /// Filter view process name property
        /// </summary>
        public string ProcessName { get; set; }

        /// <summary>
        /// Filter view restriction property
        /// </summary>
        public string Restriction { get; set; }

        /// <summary>
        /// Filter view is restriction property
        /// </summary>
        public bool IsRestricted { get; set; }
    }
}
