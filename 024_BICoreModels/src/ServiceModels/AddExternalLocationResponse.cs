/*
 * Response for adding an external location: a success flag, the external location view model
 * handed back, and a trace event, all set together by the single constructor.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class AddExternalLocationResponse
    {
        public bool Result { get; set; }

        public BaseExternalLocationViewModel AddedExternalLocationVM { get; set; }

        public IDrataliaTraceEvent TraceEvent { get; set; }

        public AddExternalLocationResponse(bool result, BaseExternalLocationViewModel addedExternalLocationVM, IDrataliaTraceEvent traceEvent)
        {
            Result = result;
            AddedExternalLocationVM = addedExternalLocationVM;
            TraceEvent = traceEvent;
        }
    }
}
