/*
 * Response to a workbook move: a flag, the updated views, and a trace event.
 */
using System.Collections.Generic;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class MoveWorkbookItemsResponse
    {
        public bool MoveWorkbookItemsResult { get; set; }
        public List<BICoreModels.Views.WorkbookView> UpdatedItems { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
