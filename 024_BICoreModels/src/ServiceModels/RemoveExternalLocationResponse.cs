/*
 * Holds the removal's boolean result and trace event; the event property is named TraceEvent here,
 * and the only constructor takes both values.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class RemoveExternalLocationResponse
    {
        public bool Result { get; set; }
        public IDrataliaTraceEvent TraceEvent { get; set; }
        public RemoveExternalLocationResponse(bool result, IDrataliaTraceEvent traceEvent)
        {
            this.Result = result;
            this.TraceEvent = traceEvent;
        }
    }
}
