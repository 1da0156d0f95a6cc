/*
 * Request carrying a login token and a WorkbookView to update, and a response carrying a result
 * flag and a trace event; neither has constructors, so every property starts null or false until
 * set by an initializer.
 */
using BICoreModels.Interfaces;
using BICoreModels.Views;

namespace BICoreModels.ServiceModels
{
    public class UpdateWorkbookDataAndPropertiesRequest
    {
        //
        // Common
        //
        public string LoginToken { get; set; }

        //
        // Service Specific
        //
        public WorkbookView ItemToUpdate { get; set; }
    }

    public class UpdateWorkbookDataAndPropertiesResponse
    {
        //
        // Service Specific
        //
        public bool UpdateWorkbookDataAndPropertiesResult { get; set; }
        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
