namespace BICoreModels.Views
{
    /// <summary>
    /// Here ProcessID is a string, unlike the int ProcessID in ProcessGroupRestrictionView, so
    /// values passed between the two must be converted.
    /// </summary>
    public class GroupProcessRestrictionView
    {
        /// <summary>
        /// The user ID of the group
        /// </summary>
        public string GroupID { get; set; }

        /// <summary>
        /// The process id
        /// </summary>
        public string ProcessID { get; set; }

        /// <summary>
        /// Filter view process name property
        /// </summary>
        public string ProcessName { get; set; }

        /// <summary>
        /// The field restriction for the group
        /// </summary>
        public string Restriction { get; set; }

        /// <summary>
        /// Define if the restriction is restricted or not
        /// </summary>
        public bool IsRestricted { get; set; }
    }
}
