using System.Collections.Generic;

namespace BICoreModels.Views
{
    /// <summary>
    /// Class to hold the workbook information
    /// </summary>
    public class WorkbookItemView : WorkbookView
    {
        /// <summary>
        /// List of the children of the workbook
        /// </summary>
        public List<WorkbookItemView> Children { get; set; } = new List<WorkbookItemView>();
    }
}
