/*
 * Carries the outcome of a cube refresh requested by job ID: a boolean result and the trace event
 * of the call. The empty constructor leaves the result false and the event null.
 */
using BICoreModels.Interfaces;
namespace BICoreModels.ServiceModels
{
    public class RefreshOlapCubeByJobIDResponse
    {
        #region Constructors (2)

        public RefreshOlapCubeByJobIDResponse()
        {
        }

        public RefreshOlapCubeByJobIDResponse(bool refreshOlapCubeByJobIDResult, IDrataliaTraceEvent eventEntity)
        {
            RefreshOlapCubeByJobIDResult = refreshOlapCubeByJobIDResult;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool RefreshOlapCubeByJobIDResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
