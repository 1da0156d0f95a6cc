/*
 * Returns the result flag, the updated external location view model and the trace event, here
 * named TraceEvent. There is no parameterless constructor, so all three are supplied together.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class UpdateExternalLocationResponse
    {
        public bool Result { get; set; }
        public BaseExternalLocationViewModel UpdatedExternalLocationVM { get; set; }
        public IDrataliaTraceEvent TraceEvent { get; set; }
        public UpdateExternalLocationResponse(bool result, BaseExternalLocationViewModel updatedExternalLocationVM, IDrataliaTraceEvent traceEvent)
        {
            this.Result = result;
            this.UpdatedExternalLocationVM = updatedExternalLocationVM;
            this.TraceEvent = traceEvent;
        }
    }
}
