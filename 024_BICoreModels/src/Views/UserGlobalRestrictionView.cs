namespace BICoreModels.Views
{
    /// <summary>
    /// One user's global restriction condition, stored as a separate field, operator and value.
    /// </summary>
    public class UserGlobalRestrictionView
    {
        /// <summary>
        /// The user ID of the user
        /// </summary>
        public string UserID { get; set; }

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
        /// Defines if the user is restricted or not
        /// </summary>
        public bool IsRestricted { get; set; }
    }
}
