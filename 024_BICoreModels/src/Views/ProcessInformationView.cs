namespace BICoreModels.Views
{
    /// <summary>
    /// Summary of one process: its id, its command-center path, its description and its owner.
    /// </summary>
    public class ProcessInformationView
    {
        /// <summary>
        /// Gets and sets the process id
        /// </summary>
        public int ProcessID { get; set; }

        /// <summary>
        /// Gets and sets the command center path
        /// </summary>
        public string Path { get; set; }

        /// <summary>
        /// Gets and sets the description of the process
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Gets and sets the description owner
        /// </summary>
        public string Owner { get; set; }
    }
}
