namespace BICoreModels.DomainModels
{
    /// <summary>
    /// Identifies changing properties of the user context.
    /// </summary>
    public class UserContextProperties
    {
        public string Domain { get; set; }
        public string Url { get; set; }
        /// <summary>
        /// Plain flag carried with the context; nothing in this class reads it.
        /// </summary>
        public bool IsSageMode { get; set; }
    }
}
