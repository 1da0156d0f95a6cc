namespace BICoreModels.Views
{
    /// <summary>
    /// ProcessID is kept as a string in this view.
    /// </summary>
    public class ProcessView
    {
        /// <summary>
        /// Gets and sets the process id
        /// </summary>
        public string ProcessID { get; set; }

        /// <summary>
        /// Gets and sets the name of the process
        /// </summary>
        public string Name { get; set; }
    }
}
