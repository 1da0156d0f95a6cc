namespace BICoreModels.Views
{
    /// <summary>
    /// Entity Process authorized groups and users and their roles
    /// </summary>
    public class ProcessAuthorizationView
    {
        /// <summary>
        /// Process name property
        /// </summary>
        public string ProcessName { get; set; }
    }
}
