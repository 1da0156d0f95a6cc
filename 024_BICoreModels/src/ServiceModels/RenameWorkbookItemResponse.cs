/*
 * Declares no constructor, so a new instance starts with a false result and a null event.
 */
using BICoreModels.Interfaces;
namespace BICoreModels.ServiceModels
{
    public class RenameWorkbookItemResponse
    {
        public bool RenameWorkbookItemResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
