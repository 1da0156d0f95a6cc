/*
 * Request to move several workbook views at once. Here ParentId and DropPosition are strings, not
 * ints as in the dashboard move request.
 */
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class MoveWorkbookItemsRequest
    {
        public string LoginToken { get; set; }
        public List<BICoreModels.Views.WorkbookView> MovedItems { get; set; }
        public string ParentId { get; set; }
        public int Sequence { get; set; }
        public string DropPosition { get; set; }
    }
}
