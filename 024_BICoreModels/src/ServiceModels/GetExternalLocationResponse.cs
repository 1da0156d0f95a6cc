/*
 * Returns one external location view model with a result flag and a trace event.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetExternalLocationResponse
    {
        public bool Result { get; set; }
        public BaseExternalLocationViewModel ExternalLocationVM { get; set; }
        public IDrataliaTraceEvent TraceEvent { get; set; }

        /// <summary>
        /// Stores each argument as given with no check, so a null view model is accepted whatever
        /// the flag says.
        /// </summary>
        public GetExternalLocationResponse(bool result, 
            BaseExternalLocationViewModel externalLocationVM,
            IDrataliaTraceEvent traceEvent)
        {
            Result = result;
            ExternalLocationVM = externalLocationVM;
            TraceEvent = traceEvent;
        }
    }
}
