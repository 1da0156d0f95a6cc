/*
 * Reports whether a single cube build succeeded and carries the trace event that goes with it. The
 * empty constructor leaves the flag false and the event null.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class BuildOlapCubeResponse
    {
        public BuildOlapCubeResponse()
        {
        
        }

        public BuildOlapCubeResponse(bool buildOlapCubeResult, IDrataliaTraceEvent eventEntity)
        {
            BuildOlapCubeResult = buildOlapCubeResult;
            EventEntity = eventEntity;
        }

        public bool BuildOlapCubeResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
