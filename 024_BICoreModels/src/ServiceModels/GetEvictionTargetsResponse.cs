/*
 * Holds a success flag, a list of concurrent-user views as targets, and a trace event; having only
 * a parameterless constructor, it is filled through its setters and Targets stays null until
 * assigned.
 */
using BICoreModels.Interfaces;
using BICoreModels.Views;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class GetEvictionTargetsResponse
    {
        public bool GetEvictionTargetsResult { get; set; }
        public List<ConcurrentUserView> Targets { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }

        public GetEvictionTargetsResponse() { }
    }
}
