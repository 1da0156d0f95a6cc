/*
 * Returns many external location view models as an enumerable, with a result flag and a trace
 * event.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class GetExternalLocationsResponse
    {
        public bool Result { get; set; }
        public IEnumerable<BaseExternalLocationViewModel> ExternalLocationsVM { get; set; }
        public IDrataliaTraceEvent TraceEvent { get; set; }

        /// <summary>
        /// Requires all three values; the enumerable is kept as passed, so if it is deferred it
        /// runs again on each enumeration.
        /// </summary>
        public GetExternalLocationsResponse(bool result, 
            IEnumerable<BaseExternalLocationViewModel> externalLocationsVM,
            IDrataliaTraceEvent traceEvent)
        {
            Result = result;
            ExternalLocationsVM = externalLocationsVM;
            TraceEvent = traceEvent;
        }
    }
}
