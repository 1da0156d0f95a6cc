namespace BICoreModels.Views
{
    /// <summary>
    /// Holds the whole restriction clause as one string rather than split into field, operator and
    /// value.
    /// </summary>
    public class GlobalRestrictionView
    {
        /// <summary>
        /// Gets and sets the global restriction Clause
        /// </summary>
        public string GlobalRestrictionClause { get; set; }
    }
}
