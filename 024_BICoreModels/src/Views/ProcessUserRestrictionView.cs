namespace BICoreModels.Views
{
    /// <summary>
    /// The restriction on one process for one user; ProcessID is an int here.
    /// </summary>
    public class ProcessUserRestrictionView
    {
        /// <summary>
        /// The user ID of the user
        /// </summary>
        public string UserID { get; set; }

        /// <summary>
        /// Gets and sets the users full name
        /// </summary>
        public string FullName { get; set; }

        /// <summary>
        /// Check if the user is restricted or not
        /// </summary>
        public bool IsRestricted { get; set; }

        /// <summary>
        /// Gets and sets the process id
        /// </summary>
        public int ProcessID { get; set; }

        /// <summary>
        /// Gets and sets the restriction for the user
        /// </summary>
        public string Restriction { get; set; }
    }
}
