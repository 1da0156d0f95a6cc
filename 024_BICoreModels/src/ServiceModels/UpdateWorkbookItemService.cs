/*
 * Request with a login token, a WorkbookView and an IsNew flag, and a response returning a result
 * flag, a workbook id string and a trace event.
 */
using BICoreModels.Interfaces;
using BICoreModels.Views;

namespace BICoreModels.ServiceModels
{
    public class UpdateWorkbookItemRequest
    {
        //
        // Common
        //
        public string LoginToken { get; set; }

        //
        // Service Specific
        //
        //
        // Data Structures
        //
        public WorkbookView ItemToUpdate { get; set; }
        public bool IsNew { get; set; }
    }

    public class UpdateWorkbookItemResponse
    {
        //
        // Service Specific
        //
        public bool UpdateWorkbookItemResult { get; set; }
        /// <summary>
        /// A plain string that stays null unless the responder sets it.
        /// </summary>
        public string WorkbookId { get; set; }
        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
