/*
 * Returns a single external location view model with a result flag and a trace event; same shape
 * as the non-raw response but a separate type.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetExternalLocationRawResponse
    {
        public bool Result { get; set; }
        public BaseExternalLocationViewModel ExternalLocationVM { get; set; }
        public IDrataliaTraceEvent TraceEvent { get; set; }

        /// <summary>
        /// No parameterless constructor exists, so every instance is built from all three values at
        /// once.
        /// </summary>
        public GetExternalLocationRawResponse(bool result, 
            BaseExternalLocationViewModel externalLocationVM,
            IDrataliaTraceEvent traceEvent)
        {
            Result = result;
            ExternalLocationVM = externalLocationVM;
            TraceEvent = traceEvent;
        }
    }
}
