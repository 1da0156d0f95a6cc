/*
 * Places a worksheet in a report section by holding a process ID and a view ID rather than the
 * view's content.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class WorksheetViewEntity : IViewElement
    {
        public string ProcessID { get; set; }
        public string ViewID { get; set; }

        public WorksheetViewEntity()
        {
        }

        public WorksheetViewEntity(string processID, string viewID)
        {
            ProcessID = processID;
            ViewID = viewID;
        }
    }
}
