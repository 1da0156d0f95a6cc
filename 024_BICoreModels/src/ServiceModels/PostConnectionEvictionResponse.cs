/*
 * Result of evicting connections: a success flag, a trace event, and the evicted
 * ConcurrentUserView entries.
 */
using BICoreModels.Interfaces;
using BICoreModels.Views;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class PostConnectionEvictionResponse
    {
        public bool PostConnectionEvictionResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
        public List<ConcurrentUserView> Evicted { get; set; }
    }
}
