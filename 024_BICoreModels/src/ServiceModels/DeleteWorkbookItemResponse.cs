/*
 * Holds the workbook item deletion flag and trace event, assigned after the empty constructor
 * runs.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class DeleteWorkbookItemResponse
    {
        public bool DeleteWorkbookItemResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        public DeleteWorkbookItemResponse()
        {
        
        }
    }
}
