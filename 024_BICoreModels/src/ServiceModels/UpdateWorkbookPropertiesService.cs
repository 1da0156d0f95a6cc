/*
 * Request carrying a login token and the WorkbookView whose properties change, and a response with
 * a result flag and a trace event.
 */
using BICoreModels.Interfaces;
using BICoreModels.Views;

namespace BICoreModels.ServiceModels
{
    public class UpdateWorkbookPropertiesRequest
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
    }

    /// <summary>
    /// Has no constructor, so UpdateWorkbookPropertiesResult starts false and EventEntity null
    /// until set.
    /// </summary>
    public class UpdateWorkbookPropertiesResponse
    {
        //
        // Service Specific
        //
        //
        // Data Structures
        //
        public bool UpdateWorkbookPropertiesResult { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
