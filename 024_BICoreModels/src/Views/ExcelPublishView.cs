namespace BICoreModels.Views
{
    /// <summary>
    /// Contains excel publish status of a process.
    /// This is a pure data structure and has no behaviors.
    /// </summary>    
    public class ExcelPublishView
    {
        /// <summary>
        /// Plain record of whether one process has been published.
        /// </summary>
        public int ProcessID { get; set; }
        public string ProcessName { get; set; }
        public bool Published { get; set; }
    }
}
