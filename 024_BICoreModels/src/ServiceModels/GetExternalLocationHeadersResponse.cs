/*
 * Returns external location header view models as an enumerable, with a result flag and a trace
 * event.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class GetExternalLocationHeadersResponse
    {
        public bool Result { get; set; }
        public IEnumerable<ExternalLocationHeaderViewModel> ExternalLocationHeadersVM { get; set; }
        public IDrataliaTraceEvent TraceEvent { get; set; }

        /// <summary>
        /// The only constructor, so each instance needs all three values; the enumerable is stored
        /// as given, and if it is a deferred query it runs again each time it is enumerated.
        /// </summary>
        public GetExternalLocationHeadersResponse(bool result, 
            IEnumerable<ExternalLocationHeaderViewModel> externalLocationHeadersVM,
            IDrataliaTraceEvent traceEvent)
        {
            Result = result;
            ExternalLocationHeadersVM = externalLocationHeadersVM;
            TraceEvent = traceEvent;
        }
    }
}
