namespace BICoreModels.Views
{
    /// <summary>
    /// One group's global restriction condition; the field, operator and value are stored as
    /// separate strings.
    /// </summary>
    public class GroupGlobalRestrictionView
    {
        /// <summary>
        /// The global restriction ID
        /// </summary>
        public string GlobalRestrictionID { get; set; }

        /// <summary>
        /// The ID of the group
        /// </summary>
        public string GroupID { get; set; }

        /// <summary>
        /// Filter view field name
        /// </summary>
        public string Field { get; set; }

        /// <summary>
        /// Filter view operator
        /// </summary>
        public string Operator { get; set; }

        /// <summary>
        /// Filter view value
        /// </summary>
        public string Value { get; set; }

        /// <summary>
        /// Tells whether the restriction applies to the group.
        /// </summary>
        public bool IsRestricted { get; set; }
    }
}
