namespace BICoreModels.Views
{
    /// <summary>
    /// The restriction on one process for one group; ProcessID is an int here.
    /// </summary>
    public class ProcessGroupRestrictionView
    {
        /// <summary>
        /// The group ID
        /// </summary>
        public string GroupID { get; set; }

        /// <summary>
        /// Gets and sets the group's name
        /// </summary>
        public string GroupName { get; set; }

        /// <summary>
        /// Gets and sets the process id
        /// </summary>
        public int ProcessID { get; set; }

        /// <summary>
        /// Check if the group is restricted or not
        /// </summary>
        public bool IsRestricted { get; set; }

        /// <summary>
        /// Gets and sets the restriction for the group
        /// </summary>
        public string Restriction { get; set; }
    }
}
