namespace BICoreModels.Views
{
    /// <summary>
    /// A single restriction condition: a field, an operator and a value, tied to the element it
    /// applies to and to how it combines with other conditions.
    /// </summary>
    public class FullGlobalRestrictionView
    {
        /// <summary>
        /// Restriction field
        /// </summary>
        public string Field { get; set; }

        /// <summary>
        /// Restriction Operator
        /// </summary>
        public string Operator { get; set; }

        /// <summary>
        /// Restriction value
        /// </summary>
        public string Value { get; set; }

        /// <summary>
        /// Applied element id
        /// </summary>
        public string AppliedElementId { get; set; }

        /// <summary>
        /// Combination option
        /// </summary>
        public string CombinationOption { get; set; }
    }
}
